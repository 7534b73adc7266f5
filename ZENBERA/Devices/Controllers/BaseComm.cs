/*
 * Provides the shared machinery of a communication link that subclasses complete by overriding the
 * prf_ and prs_ hooks for open, close, receive, read, write and parameters. Open calls prf_open,
 * marks the link active and starts a receive thread; that thread polls prf_receive and turns each
 * result into an onComm, onCommClose or onCommError event. Close deactivates the link, joins that
 * thread and calls prs_close. pr_sem guards open, close, writes and parameters; pr_internalsem
 * guards the active, busy and working flags and pairs each prf_receive with prf_read; pr_errorsem
 * guards the error count. Read and Write errors go to commError, which after pr_resetOnErrorCount
 * errors closes and reopens the link through commReset.
 */
using DA.Devices.Controllers;
using DA.Devices.Interfaces;
using System;
using System.Threading;

namespace DA.Devices.Controllers
{
    /// <summary>
    /// BaseComm comunication class
    /// <para> Base class for communications</para>
    /// </summary>
    public partial class BaseComm : IComm
    {
        // event callback
        onCommHandler _onComm=null;
        onCommTraceHandler _onCommTrace=null;
        onCommErrorHandler _onCommError=null;
        onCommResetHandler _onCommReset=null;
        onCommOpenHandler _onCommOpen=null;
        onCommCloseHandler _onCommClose=null;
        
        // protocol handler for IO synchronization
        protected ICommTrace pr_trace;
        protected IProtocol pr_protocol;
        protected int pr_tout;
        
        // semaphore used for sync comunications
        protected Mutex pr_sem;
        /// <summary>
        /// Held around each prf_receive pass and each prf_read, so a subclass never receives and
        /// reads at the same time.
        /// </summary>
        protected Mutex pr_internalsem;
        protected Mutex pr_errorsem;

        protected bool pr_opened;
        /// <summary>
        /// Counts errors since the last commReset; reaching pr_resetOnErrorCount triggers another
        /// reset.
        /// </summary>
        protected int pr_errorCount;
        protected int pr_resetOnErrorCount;
        protected bool pr_active;
        /// <summary>
        /// Set through setBusy, including through Write with pBusy; while it is set, Write refuses
        /// to send until clearBusy is called.
        /// </summary>
        protected bool pr_busy;
        protected bool pr_working;
     
        // Receive thread handler
        protected Thread pr_thread;

        // trace levels from the lowest to the highest
        static readonly ICommTrace[] pr_traceLevels = {
            ICommTrace.TRC_NORMAL_LEVEL_0,
            ICommTrace.TRC_LOG_LEVEL_1,
            ICommTrace.TRC_ERROR_LEVEL_2,
            ICommTrace.TRC_EVENT_LEVEL_3,
            ICommTrace.TRC_VIEW_LEVEL_4,
            ICommTrace.TRC_READ_LEVEL_5,
            ICommTrace.TRC_WRITE_LEVEL_6,
            ICommTrace.TRC_DEBUG_LEVEL_7
        };

        protected virtual void addTrace(Enum pTrace, string pSource, string pMsg) {
            // pr_trace is the highest level that gets through, and its index in pr_traceLevels is
            // the limit; a value not in the table silences all tracing. With pr_trace at
            // TRC_ERROR_LEVEL_2 (index 2), a TRC_LOG_LEVEL_1 message is raised and a
            // TRC_EVENT_LEVEL_3 message is dropped.
            int lMaxLevel = Array.IndexOf(pr_traceLevels, pr_trace);
            if (lMaxLevel < 0) {
                return;
            }
            // raise messages up to the current trace level
            int lLevel = Array.IndexOf(pr_traceLevels, (ICommTrace)pTrace);
            if (lLevel >= 0 && lLevel <= lMaxLevel) {
                raise_onCommTrace(pTrace, pSource, pMsg);
            }
        }

        /// <summary>
        /// deactivate medium
        /// thread wain till disabled
        /// </summary>
        protected virtual bool deactivate() {
            // Only clears pr_active. The receive loop sees this at its next isActivated check,
            // after a sleep of up to 500 ms, and stops. Returns false only when the lock is not
            // obtained within one second.
            if (!pr_internalsem.WaitOne(1000)) {
                      return false;
            }
            if (pr_active) {
                pr_active = false;
            }
            pr_internalsem.ReleaseMutex();
            return true;
        }

        protected virtual bool activate() {
            // Returns true only when this call switches the link from inactive to active; false if
            // it was already active or the lock timed out.
            bool lAct = true;
            if (!pr_internalsem.WaitOne(1000)) {
                      return false;
            }
            if (pr_active) {
                lAct = false;
            } else {
                pr_active = true;
                lAct = true;
            }
            pr_internalsem.ReleaseMutex();
            return lAct;
        }


        ///* Used to start the thread */
        protected void Start()
        {
            // Each call makes a new thread and stores it in pr_thread. A receive loop still
            // running on an earlier thread then finds that pr_thread is no longer its own thread
            // and leaves.
            pr_thread = new Thread(new ParameterizedThreadStart(EntryPoint));
            // Call EntryPoint method as an entry point for the new Thread.
            pr_thread.Start(this);
        }

        protected bool Join()
        {
            // Waits at most five seconds; false means the receive thread is still running.
            return pr_thread.Join(5000);
        }
        
        /* Has the Receive code */
        protected void Run()
        {
            // Runs the receive loop on the calling thread instead of on a new one.
            ReceiveHandler();
        }

        /* Used as an entry point for the thread */
        protected static void EntryPoint(Object param)
        {
            // The thread's start parameter is the instance that Start passed in.
            BaseComm lComm = (BaseComm)param;
            lComm.ReceiveHandler();
        }

        /// <summary>
        /// Receive thread handler
        /// </summary>
        protected virtual void ReceiveHandler() {
            bool lDisc = false;
            int lReaded;
            
            addTrace(ICommTrace.TRC_EVENT_LEVEL_3, "ReceiveHandler", "started");
            
            // Hook for per-thread setup by subclasses, called on the receive thread before the
            // loop starts.
            prs_threadInit();
            

            // Open activates the link before starting this thread; the loop runs while the link
            // is active and this thread is still the current receive thread.
            if (isActivated()) {
                do {
                    Thread.Sleep(500);  // for process interrupt
                    // Waits only 10 ms for the lock. If Read or a flag method holds it, this pass
                    // is skipped and tried again after the next sleep.
                    if (pr_internalsem.WaitOne(10)) {
                        // Receives only while the link is active, open and still served by this
                        // thread; otherwise the lock is released and the loop condition decides
                        // whether to go on.
                        if (pr_active && pr_opened && pr_thread == Thread.CurrentThread) {
                            
                            // A result of 1 or more means data, 0 a closed peer and -1 an error;
                            // any other value, such as the -2 default, means nothing happened in
                            // this pass.
                            lReaded = prf_receive();
                            
                            if (lReaded == 0) {
                                addTrace(ICommTrace.TRC_EVENT_LEVEL_3, "ReceiveHandler", "connection lost - close connection");
                                // Clearing pr_active here ends the loop after this pass.
                                pr_opened = false;
                                pr_active = false;
                                prs_close();
                                lDisc = true;
                                addTrace(ICommTrace.TRC_EVENT_LEVEL_3, "ReceiveHandler", "connection closed");
                            } else if (lReaded == -1) {
                                addTrace(ICommTrace.TRC_ERROR_LEVEL_2, "ReceiveHandler", "connection error - close connection");
                                pr_opened = false;
                                pr_active = false;
                                prs_close();
                                lDisc = true;
                                raise_onCommError("ReceiveHandler: connection error - connection closed");
                                addTrace(ICommTrace.TRC_EVENT_LEVEL_3, "ReceiveHandler", "connection closed");
                            }
                            
                            // Released before the events below are raised, so handlers run on this
                            // thread without pr_internalsem held.
                            pr_internalsem.ReleaseMutex();
                            
                            if (lReaded > 0) {
                                addTrace(ICommTrace.TRC_READ_LEVEL_5, "ReceiveHandler", "received "+lReaded);
                                // Fires once for each positive result, on the receive thread.
                                raise_onComm();
                            } else if (lDisc) {
                                raise_onCommClose();
                            }
                        } else {
                            pr_internalsem.ReleaseMutex();
                        }
                    }
                // while activated
                } while (isActivated() && pr_thread == Thread.CurrentThread);
            }
            addTrace(ICommTrace.TRC_EVENT_LEVEL_3, "ReceiveHandler", "stopped");
        }
        
        #region PROTECTED FUNCTION PROPERTIES:        
        protected virtual bool prf_open() { return false; }
        protected virtual void prs_close() { return; }

        protected virtual void prs_threadInit() { return;}

        // return
        // 1: received data - 0: socket disconnected -1: error
        protected virtual int prf_receive() { return -2; }

        protected virtual object prf_read() { return null; }
        
        protected virtual bool prf_isParameter(ICommParameter pParameter) { return false; }
        protected virtual bool prf_setParameter(ICommParameter pParameter, object pData, bool pTemporary) { return false; }
        /// <summary>
        /// The base version returns a boxed false, not null, for every parameter.
        /// </summary>
        protected virtual object prf_getParameter(ICommParameter pParameter, bool pTemporary) { return false; }

        protected virtual void prs_copy(IDataComm pStdDataComm) { return; }
        protected virtual IDataComm prf_newDataComm() {return null;}

        protected virtual string prf_write(object pTxCommand) { return null; }

        /// <summary>
        /// Factory hook behind newComm; subclasses return an instance of their own type.
        /// </summary>
        protected virtual IComm prf_newComm() { return new BaseComm(); }
        #endregion

        #region PUBLIC FUNCTIONS:        
        /// <summary>
        /// Creates new instance of BaseComm
        /// </summary>
        public BaseComm() {
            // The starting level lets only TRC_NORMAL_LEVEL_0 messages reach onCommTrace until
            // trace is raised.
            pr_trace = ICommTrace.TRC_NORMAL_LEVEL_0;
            pr_sem = new Mutex();
            pr_internalsem = new Mutex();
            pr_errorsem = new Mutex();
            pr_tout = 100;
            pr_errorCount = 0;
            // With this default, commReset runs on the tenth error counted since the last reset.
            pr_resetOnErrorCount = 10;
            pr_opened = false;
            pr_active = false;
            _onComm = null;
            _onCommTrace = null;
            _onCommError = null;
            _onCommReset = null;
            _onCommOpen = null;
            _onCommClose = null;
        }

        public virtual bool isBusy() {
            bool lBusy;
            if (!pr_internalsem.WaitOne(1000)) {
                // If the lock times out, the flag is read without it.
                return pr_busy;
            }
            lBusy = pr_busy;
            pr_internalsem.ReleaseMutex();
            return lBusy;
        }

        public virtual bool setBusy() {
            bool lDone;
            if (!pr_internalsem.WaitOne(1000)) {
                return false;
            }
            // Test-and-set: only the call that changes pr_busy from false to true gets true, so
            // two callers can't both claim the flag.
            if (!pr_busy) {
                pr_busy = true;
                lDone = true;
            } else {
                lDone = false;
            }
            pr_internalsem.ReleaseMutex();
            return lDone;
        }

        public virtual bool clearBusy() {
            if (!pr_internalsem.WaitOne(1000)) {
                return false;
            }
            // Returns true whenever the lock is obtained, even if the flag was already clear.
            if (pr_busy) {
                pr_busy = false;
            }
            pr_internalsem.ReleaseMutex();
            return true;
        }

        public virtual bool isWorking() {
            bool lWork;
            if (!pr_internalsem.WaitOne(1000)) {
                return pr_working;
            }
            lWork = pr_working;
            pr_internalsem.ReleaseMutex();
            return lWork;
        }

        public virtual bool setWorking() {
            bool lDone;
            if (!pr_internalsem.WaitOne(1000)) {
                return false;
            }
            // The same test-and-set as setBusy, applied to pr_working.
            if (!pr_working) {
                pr_working = true;
                lDone = true;
            } else {
                lDone = false;
            }
            pr_internalsem.ReleaseMutex();
            return lDone;
        }

        public virtual bool clearWorking() {
            if (!pr_internalsem.WaitOne(1000)) {
                return false;
            }
            if (pr_working) {
                pr_working = false;
            }
            pr_internalsem.ReleaseMutex();
            return true;
        }

        public virtual bool isActivated() {
            bool lAct;
            // The receive loop calls this to decide whether to keep running; on timeout it falls
            // back to the unlocked value.
            if (!pr_internalsem.WaitOne(1000)) {
                return pr_active;
            }
            lAct = pr_active;
            pr_internalsem.ReleaseMutex();
            return lAct;
        }

        public virtual unsafe sbyte* devCommType() {
            return prf_devCommType();
        }

        public virtual bool isParameter(ICommParameter pParameter) {
            return prf_isParameter(pParameter);
        }

        public virtual bool setParameter(ICommParameter pParameter, object pData, bool pTemporary) {
            bool lDone;
            // Holding pr_sem keeps a parameter change from interleaving with Open, Close, Write or
            // commReset.
            if (!pr_sem.WaitOne(1000)) {
                return false;
            }
            lDone = prf_setParameter(pParameter, pData, pTemporary);
            pr_sem.ReleaseMutex();
            return lDone;
        }
        
        public virtual object getParameter(ICommParameter pParameter, bool pTemporary) {
            object lData ;
            if (!pr_sem.WaitOne(1000)) {
                // A lock timeout returns a boxed false, the same answer the base prf_getParameter
                // gives.
                return false;
            }
            lData = prf_getParameter(pParameter, pTemporary);
            pr_sem.ReleaseMutex();
            return lData;
        }

        public virtual void copy(IDataComm pStdDataComm) {
            prs_copy(pStdDataComm);
        }
        
        public virtual IDataComm newDataComm() {
            return prf_newDataComm();
        }

        public virtual event onCommHandler onComm {
            // Handlers are kept as one multicast delegate. Adding the same handler twice makes it
            // run twice, and remove takes off its last occurrence.
            add        { _onComm = (onCommHandler)Delegate.Combine (_onComm, value); }
            remove        { _onComm = (onCommHandler)Delegate.Remove (_onComm, value); }
        }
        
        protected void raise_onComm () {
            // Handlers are called synchronously on the raising thread; for onComm that is the
            // receive thread.
            if (_onComm != null) _onComm ();
        }

        public virtual event onCommTraceHandler onCommTrace {
            add        { _onCommTrace = (onCommTraceHandler)Delegate.Combine (_onCommTrace, value); }
            remove        { _onCommTrace = (onCommTraceHandler)Delegate.Remove (_onCommTrace, value); }
        }

        protected void raise_onCommTrace (Enum pTrace, string pSource, string pMsg) {
            if (_onCommTrace != null) _onCommTrace (pTrace, pSource, pMsg);
        }

        public virtual event onCommErrorHandler onCommError {
            add        { _onCommError = (onCommErrorHandler)Delegate.Combine (_onCommError, value); }
            remove        { _onCommError = (onCommErrorHandler)Delegate.Remove (_onCommError, value); }
        }
        
        protected void raise_onCommError (string pError) {
            if (_onCommError != null) _onCommError (pError);
        }

        public virtual event onCommResetHandler onCommReset {
            add        { _onCommReset = (onCommResetHandler)Delegate.Combine (_onCommReset, value); }
            remove        { _onCommReset = (onCommResetHandler)Delegate.Remove (_onCommReset, value); }
        }
        
        protected void raise_onCommReset () {
            if (_onCommReset != null) _onCommReset ();
        }

        public virtual event onCommOpenHandler onCommOpen {
            add        { _onCommOpen = (onCommOpenHandler)Delegate.Combine (_onCommOpen, value); }
            remove        { _onCommOpen = (onCommOpenHandler)Delegate.Remove (_onCommOpen, value); }
        }
        
        protected void raise_onCommOpen () {
            if (_onCommOpen != null) _onCommOpen ();
        }

        public virtual event onCommCloseHandler onCommClose {
            add        { _onCommClose = (onCommCloseHandler)Delegate.Combine (_onCommClose, value); }
            remove        { _onCommClose = (onCommCloseHandler)Delegate.Remove (_onCommClose, value); }
        }
        
        protected void raise_onCommClose () {
            if (_onCommClose != null) _onCommClose ();
        }

        /// <summary>
        /// Sets the highest ICommTrace level that addTrace passes on; it is read and written
        /// without a lock.
        /// </summary>
        public virtual ICommTrace trace {
            get { return pr_trace; }
            set { pr_trace = value; }
        }
        public virtual IProtocol protocol {
            get { return pr_protocol; }
            set { pr_protocol = value; }
        }
        #endregion
    
        #region PUBLIC COMM FUNCTIONS:
        public virtual bool isOpened() {
            bool lOpened;
            // Waits up to ten seconds, because Open, Close, Write and commReset hold pr_sem while
            // they do I/O; on timeout the unlocked value is returned.
            if (!pr_sem.WaitOne(10000)) {
                return pr_opened;
            }
            lOpened = pr_opened;
            pr_sem.ReleaseMutex();
            return lOpened;
        }
            
        public virtual void Close() {
            bool lDone = false;
            // If pr_sem is not obtained within ten seconds, Close does nothing and raises no
            // event.
            if (pr_sem.WaitOne(10000)) {
                addTrace(ICommTrace.TRC_VIEW_LEVEL_4, "Close", "start closing");
                if (pr_opened) {
        
                    addTrace(ICommTrace.TRC_VIEW_LEVEL_4, "Close", "deactivate");
                    // Deactivating first lets the receive loop leave, and the join then waits up
                    // to five seconds for it.
                    deactivate();
                    addTrace(ICommTrace.TRC_VIEW_LEVEL_4, "Close", "join receive thread");
                    if (pr_thread.Join(5000)) {
                        addTrace(ICommTrace.TRC_VIEW_LEVEL_4, "Close", "receive thread close");
                    } else {
                        addTrace(ICommTrace.TRC_ERROR_LEVEL_2, "Close", "receive thread join fail");
                    }
                    // The medium is closed even when the join timed out.
                    prs_close();

                    lDone = true;
                    pr_opened = false;
                }
                addTrace(ICommTrace.TRC_VIEW_LEVEL_4, "Close", "end closing");
                pr_sem.ReleaseMutex();
                // Raised after pr_sem is released, and only when this call actually closed an open
                // link.
                if (lDone) {
                    raise_onCommClose();
                }
            }
        }
       
       public virtual void Open() {
            bool lDone = false;

            if (pr_sem.WaitOne(10000)) {
                // prf_open runs only on a closed link; if it fails, nothing changes and no event
                // is raised.
                if (!pr_opened && prf_open()) {
                    // activate comes before Start, because the new thread leaves at once unless
                    // isActivated is true.
                    activate();
                    Start();
                    pr_opened = true;
                    lDone = true;
                }
                pr_sem.ReleaseMutex();
                if (lDone) {
                    raise_onCommOpen();
                }
            }
        }
            
        public virtual object Read() {
            object lVal;

            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "Read", "started");
            // Takes the lock that the receive loop holds around prf_receive, so reading and
            // receiving never overlap. A ten-second timeout counts as a comm error and returns
            // null.
            if (!pr_internalsem.WaitOne(10000)) {
                commError("Read: mutex fail");
                return null;
            }

            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "Read", "reading");

            lVal = prf_read();
 
            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "Read", "read");
            pr_internalsem.ReleaseMutex();

            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "Read", "stopped");
            return lVal;
        }

        public virtual unsafe sbyte* readType() {
            return prf_readType();
        }

        public virtual bool Write(object pTxCommand, bool pBusy) {
            string lErr = null;
            
            // A busy link refuses the write at once, returning false without counting an error.
            if (isBusy()) {
                return false;
            }
            
            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "Write", "started");
            
            if (!pr_sem.WaitOne(10000)) {
                commError("Write: mutex fail");
                return false;
            }
            
            // When the link is closed or the command is null, nothing is sent and lErr stays null,
            // so Write returns true.
            if (pr_opened && pTxCommand != null) {
                // With pBusy, the busy flag is claimed before sending and left set, so later
                // writes return false until clearBusy is called.
                if (pBusy && !setBusy()) {
                    pr_sem.ReleaseMutex();
                    return false;
                }
                    
                addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "Write", "writing");

                // Returns null on success, or an error message.
                lErr = prf_write(pTxCommand);

                addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "Write", "writed");
            }

            pr_sem.ReleaseMutex();
            // commError may reset the link, and the reset takes pr_sem, so it runs only after this
            // write has released it.
            if (lErr != null) {
                commError(lErr);
            }
            addTrace(ICommTrace.TRC_DEBUG_LEVEL_7, "Write", "stopped");
            return (lErr==null);
        }
        
        public virtual void commError(string pError) {
            bool lDone=false;
            
            // If pr_errorsem is not obtained within one second, the error is dropped: it is not
            // counted and no event is raised.
            if (pr_errorsem.WaitOne(1000)) {
                pr_errorCount++;
                // With the default limit of 10, the tenth error since the last reset sets lDone;
                // onCommError is still raised for it before the reset runs.
                lDone = (pr_errorCount >= pr_resetOnErrorCount );
                pr_errorsem.ReleaseMutex();            
        
                raise_onCommError(pError);  // raise  error event
                
                if (lDone) {
                    commReset();
                    
                }
            }
        }
        
        public virtual void commReset() {
            bool lRes;
            bool lClose = false;
                    
            lRes = false;
            // If pr_sem times out, nothing happens and the error count is not cleared.
            if (pr_sem.WaitOne(1000)) {
                if (pr_opened) {
                    pr_opened = false;
                    // Closes and reopens the medium in place. The receive thread is not restarted;
                    // it keeps polling because pr_active stays set.
                    prs_close();
                    lClose = true;
                    if (prf_open()) {
                        pr_opened = true;
                        lRes = true;
                    } else {
                        // must terminate receive thread
                        deactivate();
                    }
                }
                pr_sem.ReleaseMutex();
                if (pr_errorsem.WaitOne(1000)) {
                    // The count is zeroed whether or not the link was open.
                    pr_errorCount = 0;
                    pr_errorsem.ReleaseMutex();
                    // onCommReset marks a successful reopen; onCommClose marks a link that was
                    // closed and could not be reopened.
                    if (lRes) {
                        raise_onCommReset();
                    } else if (lClose) {
                        raise_onCommClose();
                    }
                }
            }
        }

        public virtual IComm newComm() {
            // Creates a fresh, unopened instance of the same kind through prf_newComm.
            return prf_newComm();
        }


        #endregion
        
    } // BaseComm
}    // DA.Devices.Controllers
