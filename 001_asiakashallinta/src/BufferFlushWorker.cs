/*
 * Runs a background loop that, while FlushEnabled is set, flushes the synchronisation buffer
 * through GeneerinenSynkro and then sends single entries through ServiceFactory, pausing between
 * passes. Start launches FlushLoop on a new lowest-priority thread. Other threads can watch the
 * loop through State and steer it through FlushEnabled and IsRunning.
 */
using System;
using System.Threading;
using log4net;
using asiakashallinta;

public class BufferFlushWorker {
    private static ILog log = LogManager.GetLogger(typeof(BufferFlushWorker));
    public Thread WorkerThread;
    public volatile bool FlushEnabled = true;
    public volatile bool IsRunning = true;
    /// <summary>
    /// Stays -1 until the loop's first pass. After that it is 0 while working, 1 during the normal
    /// wait and 2 during the error back-off.
    /// </summary>
    public volatile int State = -1;

    /**
     * Synkronointi-säie
     */
    public void FlushLoop() {
        // IsRunning is only checked here, so clearing it stops the loop only after the current
        // sleep ends or is interrupted.
        while (this.IsRunning) {
            // 0 = Synkronointi päällä ja ei virheitä synkronoinnissa
            // 1 = Ei synkronointia
            // 2 = Synkronoinnissa virhe

            this.State = 0;
            Boolean sleepError = false;
            try {
                // When flushing is disabled, the pass does nothing and goes straight to the normal
                // wait.
                if (this.FlushEnabled) {
                    // Yritetään synkronoina -puskurin tapahtumat
                    GeneerinenSynkro.tyhjennaPuskuri();
                    // Yritetään lähettää kertakirjaukset postina
                    ServiceFactory.SendSingleEntries();
                }
            } catch (Exception e) {
                log.Error(e.ToString());
                // If the buffer flush throws, SendSingleEntries is skipped for this pass.
                sleepError = true;
            }
            if (sleepError) {
                this.State = 2;
                // Jos edellä tapahtui virhe, niin nukutaan 10 min
                try {
                    // 600000 ms is ten minutes. Continue skips the normal delay, and an interrupt
                    // starts the next pass early.
                    System.Threading.Thread.Sleep(600000);
                    continue;
                } catch (System.Threading.ThreadInterruptedException) { continue; }
            }
            this.State = 1;
            // Odotetaan x sekuntia
            try {
                // The setting is in seconds. For example, 30 gives 30000 ms.
                System.Threading.Thread.Sleep(Settings.DatabaseThreadDelay * 1000);
            } catch (System.Threading.ThreadInterruptedException) { }
        }
    }


    /**
     * Käynnistää synkro-Threadin
     */
    public void Start() {
        this.WorkerThread = new System.Threading.Thread(new System.Threading.ThreadStart(this.FlushLoop));
        this.WorkerThread.Priority = System.Threading.ThreadPriority.Lowest;
        this.WorkerThread.Start();
    }

}
