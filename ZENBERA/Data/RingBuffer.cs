/*
 * Keeps a fixed array of object slots as a first-in, first-out circular queue, and every operation
 * waits at most one second for a single mutex, giving up with false or null if it can't get it.
 * Write stores at the write index and advances it, and Read takes from the read index, clears that
 * slot and advances it; both indexes wrap to 0 at the end of the array. Equal indexes mean empty.
 * One slot always stays unused so that full can be told apart from empty, so a length of 20 holds
 * 19 items.
 */
using System.Threading;

namespace DA.Data
{
    
    // fixed size multithread safe buffer
    public class RingBuffer {

        /// <summary>
        /// A Mutex is owned by the thread that got it in WaitOne, and only that same thread may
        /// call ReleaseMutex.
        /// </summary>
        Mutex pr_sem;
        int pr_bufferLength;
        int pr_writeIndex;
        int pr_readIndex;
        object[] pr_buffer;

        public RingBuffer(int pBufferLength) {
            // Any length of 10 or less becomes 10, so a request for 4 gives 10 slots and 9 usable
            // items.
            if (pBufferLength > 10)
                pr_bufferLength = pBufferLength;
            else
                pr_bufferLength = 10;
            
            pr_buffer = new object[pr_bufferLength];
            pr_writeIndex = 0;
            pr_readIndex = 0;
              
            pr_sem = new Mutex();
        }
        
        /// <summary>
        /// Empties the queue only by making the two indexes equal; old references stay in their
        /// slots until they are overwritten.
        /// </summary>
        public bool Reset() {
            if (!pr_sem.WaitOne(1000)) {
                return false;
            }
            
            pr_writeIndex = 0;
            pr_readIndex = 0;
            pr_sem.ReleaseMutex();
            return true;
        }


        public bool Write(object pData) {
            int lReadIdx;
            int lWriteIdx;
            
            bool lDone = false;
            if (!pr_sem.WaitOne(1000)) {
                return false;
            } 
            
            lReadIdx = pr_readIndex;
            lWriteIdx = pr_writeIndex;
            // The buffer is full when the write index sits just behind the read index, counting
            // the wrap. With 10 slots, write 3 and read 4 is full, and so is write 9 and read 0;
            // in both cases Write returns false and the item is not stored.
            if ( !((lWriteIdx == lReadIdx-1) ||
                (lWriteIdx == pr_bufferLength-1 && lReadIdx == 0) )) {
                    pr_buffer[lWriteIdx] = pData;
                    lWriteIdx = pr_writeIndex+1;
                    pr_writeIndex = lWriteIdx;
                    if (lWriteIdx >= pr_bufferLength) {
                        pr_writeIndex = 0;
                    }
                    lDone = true;
             } else {
                 lDone = false;
             }
             
            pr_sem.ReleaseMutex();
            return lDone;
        }

        public bool Peek() {
            bool lDone = false;
            if (!pr_sem.WaitOne(1000)) {
                return false;
            }
            // True while at least one item is queued; also false when the lock times out.
            lDone = ( pr_writeIndex != pr_readIndex );
            pr_sem.ReleaseMutex();
            return lDone;
        }

        public object Read() {
            int lReadIdx;
            int lWriteIdx;
            object[] lBuffer;
            
            // Null comes back for an empty buffer, for a lock timeout, or for an item that was
            // stored as null.
            object lData = null;

            if (!pr_sem.WaitOne(1000)) {
                
                return null;
            }

            lReadIdx = pr_readIndex;
            lWriteIdx = pr_writeIndex;
            if (lWriteIdx != lReadIdx) {
                lBuffer = pr_buffer;
                lData = lBuffer[lReadIdx];
                // Clearing the slot drops the buffer's reference to the item once it has been
                // read.
                lBuffer[lReadIdx] = null;
                
                lReadIdx = pr_readIndex+1;
                pr_readIndex = lReadIdx;
                if (lReadIdx >= pr_bufferLength) {
                    pr_readIndex = 0;
                }
            }
            
            pr_sem.ReleaseMutex();
            return lData;
        }

    } //RingBuffer
} //DA.Data
