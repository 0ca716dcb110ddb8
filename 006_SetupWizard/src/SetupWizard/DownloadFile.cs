using System;
using System.Net;
using System.Threading;
using System.IO;

namespace SetupWizard
{
    public class DownloadFile : IDisposable
    {
        private string fileName;
        private string fileDestination;
        private Thread thrDownload;
        private Stream strResponse;
        private Stream strLocal;
        private HttpWebRequest webRequest;
        private HttpWebResponse webResponse;
        private int PercentProgress;
        private string MessageError;

        private Boolean disposed;

        /// <summary>
        /// The download starts on its own thread as soon as the object is constructed.
        /// </summary>
        public DownloadFile(string file, string destination)
        {
            fileName = file;
            fileDestination = destination;

            //Download: Neuen Thread erstellen
            thrDownload = new Thread(new ThreadStart(this.Download));
            thrDownload.Name = "Download";
            thrDownload.Start();
        }

        delegate void UpdateProgressCallback(Int64 BytesRead, Int64 TotalBytes);

        private void UpdateProgress(Int64 BytesRead, Int64 TotalBytes)
        {
            // The size can be unknown (-1) or 0, and in that case the percentage stays where it
            // was. Example: 1024 of 4096 bytes gives 25. The last block does not count: 100 is set
            // only once the file is closed.
            if (TotalBytes > 0 && BytesRead < TotalBytes)
            {
                PercentProgress = Convert.ToInt32((BytesRead * 100) / TotalBytes);
            }
        }


        private void Download()
        {
            using (System.Net.WebClient Client = new System.Net.WebClient())
            {
                try
                {
                    webRequest = (HttpWebRequest)WebRequest.Create(fileName);
                    webRequest.Credentials = CredentialCache.DefaultCredentials;
                    webResponse = (HttpWebResponse)webRequest.GetResponse();
                    // The total size is taken from the response to this first request, and that
                    // response is used only for its length.
                    Int64 fileSize = webResponse.ContentLength;

                    strResponse = Client.OpenRead(fileName);
                    strLocal = new FileStream(fileDestination, FileMode.Create, FileAccess.Write, FileShare.None);
                    int bytesSize = 0;
                    byte[] downBuffer = new byte[2048];

                    // The data is read in 2048-byte blocks until a read returns 0.
                    while ((bytesSize = strResponse.Read(downBuffer, 0, downBuffer.Length)) > 0)
                    {
                        strLocal.Write(downBuffer, 0, bytesSize);
                        // Invoke runs the update on the form's thread and waits for it.
                        // strLocal.Length is the number of bytes written so far.
                        Global.MainForm.Invoke(new UpdateProgressCallback(this.UpdateProgress), new object[] { strLocal.Length, fileSize });
                    }
                }
                catch (Exception ex)
                {
                    // Errors are not rethrown. Callers read them through ErrorMessage.
                    MessageError = ex.Message;
                }
                finally
                {
                    // Each resource is closed and then set to null, so the later StopDownload call
                    // skips anything already released. The thread is ending here, so it is only let
                    // go: aborting itself would end this block before the StopDownload call. Each
                    // field is read once for its call, as StopDownload may release it meanwhile.
                    if (webResponse != null)
                    {
                        webResponse?.Close();
                        webResponse = null;
                    }
                    if (strResponse != null)
                    {
                        strResponse?.Close();
                        strResponse = null;
                    }
                    if (strLocal != null)
                    {
                        strLocal?.Close();
                        strLocal = null;
                    }
                    // The whole file is in and closed, also when the server sent no size to count up
                    // to 100; it is set before the thread is let go, so it is done before it reads as stopped.
                    if (MessageError == null)
                        PercentProgress = 100;
                    if (thrDownload != null)
                    {
                        thrDownload = null;
                    }
                }
            }
            StopDownload();
        }

        /// <summary>
        /// Releases whatever is still open. It can be called more than once, because each released
        /// field is set to null; each field is read once for its call, as the download thread may
        /// release it meanwhile.
        /// </summary>
        public void StopDownload()
        {
            if (webResponse != null)
            {
                webResponse?.Close();
                webResponse = null;
            }
            if (strResponse != null)
            {
                strResponse?.Close();
                strResponse = null;
            }
            if (strLocal != null)
            {
                strLocal?.Close();
                strLocal = null;
            }
            if (thrDownload != null)
            {
                thrDownload?.Abort();
                thrDownload = null;
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
        private void Dispose(Boolean disposing)
        {
            if (disposed == false)
            {
                if (disposing == true)
                {
                    // Stops and releases the download only on the first Dispose.
                    StopDownload();
                }
            }
            disposed = true;
        }
        public ThreadState ThreadState
        {
            get
            {
                // A download that has ended has let its thread go, and reads as stopped.
                return thrDownload?.ThreadState ?? ThreadState.Stopped;
            }
        }
        public int PercentComplete
        {
            get
            {
                return PercentProgress;
            }

        }
        public string ErrorMessage
        {
            get
            {
                return MessageError;
            }
        }
    }
}
