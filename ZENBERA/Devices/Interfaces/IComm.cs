using System;

namespace DA.Devices.Interfaces
{
    /// <summary>
    /// Trace levels from the lowest to the highest; a comm raises the traces up to its level.
    /// </summary>
    public enum ICommTrace {
        TRC_NORMAL_LEVEL_0,
        TRC_LOG_LEVEL_1,
        TRC_ERROR_LEVEL_2,
        TRC_EVENT_LEVEL_3,
        TRC_VIEW_LEVEL_4,
        TRC_READ_LEVEL_5,
        TRC_WRITE_LEVEL_6,
        TRC_DEBUG_LEVEL_7
    }

    /// <summary>
    /// Settings of a comm, passed to setParameter/getParameter.
    /// </summary>
    public enum ICommParameter {
        PAR_PORT,
        PAR_RXTOUT,
        PAR_RESETERRORS,
        PAR_LOCALADDRESS
    }

    public delegate void onCommHandler();
    public delegate void onCommTraceHandler(Enum pTrace, string pSource, string pMsg);
    public delegate void onCommErrorHandler(string pError);
    public delegate void onCommResetHandler();
    public delegate void onCommOpenHandler();
    public delegate void onCommCloseHandler();

    /// <summary>
    /// Data exchanged by a comm.
    /// </summary>
    public interface IDataComm {
    }

    /// <summary>
    /// Protocol that synchronizes a comm's input and output.
    /// </summary>
    public interface IProtocol {
    }

    /// <summary>
    /// A communication medium: opened, written, read on the onComm event, closed.
    /// </summary>
    public interface IComm {
        event onCommHandler onComm;
        event onCommTraceHandler onCommTrace;
        event onCommErrorHandler onCommError;
        event onCommResetHandler onCommReset;
        event onCommOpenHandler onCommOpen;
        event onCommCloseHandler onCommClose;
        ICommTrace trace { get; set; }
        IProtocol protocol { get; set; }
        bool isOpened();
        void Open();
        void Close();
        object Read();
        bool Write(object pTxCommand, bool pBusy);
        bool isParameter(ICommParameter pParameter);
        bool setParameter(ICommParameter pParameter, object pData, bool pTemporary);
        object getParameter(ICommParameter pParameter, bool pTemporary);
        IComm newComm();
        IDataComm newDataComm();
    }
}
