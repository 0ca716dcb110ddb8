/*
 * Lists downloadable items in a checkbox list and downloads the ticked ones one at a time. It
 * places an optional folder picker, the list, a Download/Stop button, a progress bar and a status
 * label on Global.MainPanel. Each download goes to the temp folder. A 100 ms timer polls the
 * transfer and drives the status state machine. A finished .zip is unzipped into the chosen folder
 * and a finished .exe is launched; after that the temp file is deleted and the next ticked row
 * starts. When no ticked rows remain, OnDownloadComplete receives the profile list and the ticks
 * as they were at the start.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace SetupWizard
{
	/// <summary>
	/// Summary description for FileDownloader.
	/// </summary>
	public class FileDownloader : IDisposable
	{
		/// <summary>
		/// The timer reads these states: Downloading while a transfer runs, the Finished, Error and
		/// ThreadStopped values are acted on by the next tick, and Idle means a button click starts
		/// a run rather than stopping one.
		/// </summary>
		private enum DownloadStatus {Idle, Downloading, UnZipped, Launched, DownloadError, LaunchError, UnZipError, DownloadFinished, UnZipFinished, LaunchFinished, ThreadStopped}
		private bool disposed = false;
		private	DownloadFile	downloadFile = null;
		private	string			downloadPath;
		/// <summary>
		/// Option i belongs to ListView row i, because the rows are built in list order, so
		/// DownloadIndex addresses both.
		/// </summary>
		private	List<	XmlOption>	downloadOptions;
		private	EventHandler	Button_EventHandler;
		private	EventHandler	TextBox_EventHandler;
		private	Label			pathLabel;
		private	TextBox			pathTextBox;
		private	Button			pathButton;
		private int				DownloadIndex;
		private	DownloadStatus	downloadStatus;
		private	string			downloadError;
		private	System.Windows.Forms.ListView	fileList = new System.Windows.Forms.ListView();
		private	System.Windows.Forms.Button		downloadButton = new System.Windows.Forms.Button();
		private	System.Windows.Forms.Label		downloadLabel = new System.Windows.Forms.Label();
		private	System.Windows.Forms.ProgressBar	progressBar = new System.Windows.Forms.ProgressBar();
		private System.Windows.Forms.Timer      timerProgressBar = new System.Windows.Forms.Timer();
		private	List<EmuProfile>	emuProfiles;
		/// <summary>
		/// Ticks copied when a run starts; rows are unchecked as they finish, so this keeps the
		/// original selection for OnDownloadComplete.
		/// </summary>
		private	bool[]			checkList;

		public delegate void DownloadFolderDelegate(string destinationFolder);
		public event DownloadFolderDelegate OnDownloadFolder;
		public delegate void DownloadCompleteDelegate(List<EmuProfile> emuProfileList, bool[] checkList);
		public event DownloadCompleteDelegate OnDownloadComplete;

		/// <summary>
		/// setting.Default becomes the initial text of the folder box.
		/// </summary>
		public FileDownloader(XmlSetting setting, string[] columnHeader, string destinationFolder, bool folderSelect)
			: this(setting.OptionArray, columnHeader, setting.Default, destinationFolder, folderSelect)
		{
		}

		/// <summary>
		/// rows hold {"", name, description} per url; a null pathText shows no folder picker.
		/// </summary>
		public FileDownloader(string[] columnHeader, string[][] rows, string[] urls, string pathText, string destinationFolder)
			: this(GetOptions(rows, urls), columnHeader, pathText, destinationFolder, pathText != null)
		{
		}

		/// <summary>
		/// Downloads emulator profiles into a folder the user picks; OnDownloadComplete then hands on
		/// the profiles and which were ticked.
		/// </summary>
		public FileDownloader(List<EmuProfile> downloads, string defaultFolder)
			: this(GetOptions(downloads), new string[] {"Select", "Name", "Info"}, defaultFolder, defaultFolder, true)
		{
			// Only this constructor sets emuProfiles; with the other constructors
			// OnDownloadComplete receives null for the profile list.
			emuProfiles = downloads;
		}

		/// <summary>
		/// rows needs at least urls.Length entries of three strings each; column 0 is ignored and
		/// columns 1 and 2 become name and description.
		/// </summary>
		private static List<XmlOption> GetOptions(string[][] rows, string[] urls)
		{
			List<XmlOption> options = new List<XmlOption>();
			for (int i = 0; i < urls.Length; i++)
				options.Add(new XmlOption(rows[i][1], "", urls[i], "", rows[i][2]));
			return options;
		}

		private static List<XmlOption> GetOptions(List<EmuProfile> downloads)
		{
			List<XmlOption> options = new List<XmlOption>();
			foreach (EmuProfile emu in downloads)
				options.Add(new XmlOption(emu.Name, "", emu.Url, "", emu.Info));
			return options;
		}

		private FileDownloader(List<XmlOption> options, string[] columnHeader, string pathText, string destinationFolder, bool folderSelect)
		{
			Button_EventHandler = new EventHandler(this.Button_Click);
			TextBox_EventHandler = new EventHandler(this.TextBox_TextChanged);

			downloadOptions = options;
			downloadPath = destinationFolder;

			// Without a folder picker the three path fields stay null, and downloadPath keeps
			// destinationFolder.
			if (folderSelect)
			{
				pathLabel = Controls.AddLabel("Emulators Path", "Emulators Path :", "Specify the folder to download the emulators to.", 2, 8, 74, 208, 16, ContentAlignment.TopRight, FontStyle.Regular);
				pathTextBox = Controls.AddTextBox(this.TextBox_EventHandler, "Emulators Path", pathText, "Destination Folder", 3, 224, 72, 188, 20, false);
				pathButton = Controls.AddButton(this.Button_EventHandler, "Emulators Path", "...", "Browse Folder", 4, 413, 70, 20, 24);
			}

			System.Windows.Forms.ColumnHeader columnHeaderCheckbox, columnHeaderFilename, columnHeaderDescription;

			columnHeaderCheckbox = new System.Windows.Forms.ColumnHeader();
			columnHeaderFilename = new System.Windows.Forms.ColumnHeader();
			columnHeaderDescription = new System.Windows.Forms.ColumnHeader();
			fileList.SuspendLayout();
			fileList.Columns.AddRange(new
				System.Windows.Forms.ColumnHeader[] {
														columnHeaderCheckbox,
														columnHeaderFilename,
														columnHeaderDescription});
			fileList.Activation = System.Windows.Forms.ItemActivation.OneClick;
			fileList.AutoArrange = false;
			fileList.CheckBoxes = true;
			fileList.FullRowSelect = true;
			fileList.GridLines = true;
			fileList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable;
			fileList.HideSelection = false;
			fileList.Location = new System.Drawing.Point(8, 102);
			fileList.MultiSelect = false;
			fileList.Name = "EmulatorList";
			fileList.Size = new System.Drawing.Size(456, 220);
			fileList.View = System.Windows.Forms.View.Details;

			columnHeaderCheckbox.Text = columnHeader[0];
			columnHeaderFilename.Text = columnHeader[1];
			columnHeaderDescription.Text = columnHeader[2];
			columnHeaderCheckbox.Width = 50;
			columnHeaderFilename.Width = 150;
			columnHeaderDescription.Width = 220;

			System.Windows.Forms.ListViewItem[] items = new ListViewItem[downloadOptions.Count];
			int i = 0;
			foreach (XmlOption option in downloadOptions)
			{
				items[i] = new System.Windows.Forms.ListViewItem(new string[] {"", option.Name, option.Description}, -1);
				i++;
			}
			fileList.Items.AddRange(items);
			fileList.ResumeLayout();

			downloadButton.SuspendLayout();
			downloadButton.FlatStyle = System.Windows.Forms.FlatStyle.System;
			downloadButton.Location = new System.Drawing.Point(392, 328);
			downloadButton.Name = "DownloadButton";
			downloadButton.Size = new System.Drawing.Size(72, 24);
			downloadButton.TabIndex = 4;
			downloadButton.Text = "Download";
			downloadButton.Click += new EventHandler(this.downloadButton_Click);
			downloadButton.ResumeLayout();

			progressBar.SuspendLayout();
			progressBar.Location = new System.Drawing.Point(8, 328);
			progressBar.Name = "ProgressBar";
			progressBar.Size = new System.Drawing.Size(376, 24);
			progressBar.ResumeLayout();

			downloadLabel.SuspendLayout();
			downloadLabel.BackColor = System.Drawing.SystemColors.Control;
			downloadLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D;
			downloadLabel.Location = new System.Drawing.Point(8, 360);
			downloadLabel.Name = "DownloadLabel";
			downloadLabel.Size = new System.Drawing.Size(456, 16);
			downloadLabel.Text = "Idle.";
			downloadLabel.ResumeLayout();

			Global.MainPanel.Controls.Add(pathLabel);
			Global.MainPanel.Controls.Add(pathTextBox);
			Global.MainPanel.Controls.Add(pathButton);
			Global.MainPanel.Controls.Add(fileList);
			Global.MainPanel.Controls.Add(downloadButton);
			Global.MainPanel.Controls.Add(downloadLabel);
			Global.MainPanel.Controls.Add(progressBar);

			// Polls every 100 ms; the timer is only enabled while a download or a launched program
			// is pending.
			this.timerProgressBar.Interval = 100;
			timerProgressBar.Tick += new EventHandler(timerProgressBar_Tick);
		}

		/// <summary>
		/// Setting the box text raises TextChanged, so a picked folder reaches downloadPath and
		/// OnDownloadFolder through the same path as typing. A null result (no folder picked)
		/// leaves the path unchanged.
		/// </summary>
		void Button_Click(object sender, System.EventArgs e)
		{
			string folder;

			folder = FileIO.SelectFolder(downloadPath);
			if (folder != null)
			{
				this.pathTextBox.Text = folder;
			}
		}

		void TextBox_TextChanged(object sender, System.EventArgs e)
		{
			downloadPath = ((TextBox) sender).Text;
			if (OnDownloadFolder != null)
				OnDownloadFolder(downloadPath);
		}

		/// <summary>
		/// One button both starts and stops: while idle it begins with the first ticked row,
		/// otherwise it aborts the run. If nothing is ticked, JumpToNextCheckedItem resets and no
		/// download starts.
		/// </summary>
		void downloadButton_Click(object sender, System.EventArgs e)
		{
			if (downloadStatus == DownloadStatus.Idle)
			{
				DownloadIndex = 0;
				checkList = new bool[fileList.Items.Count];
				for (int x = 0; x < checkList.Length; x++)
					checkList[x] = fileList.Items[x].Checked;
				if (this.JumpToNextCheckedItem())
				{
					this.DownloadFile();
				}
			}
			else
			{
				this.StopDownload();
			}
		}

		/// <summary>
		/// Advances DownloadIndex from its current value to the first checked row and returns true,
		/// leaving the index on it. If it reaches the end, it resets the index, the progress bar,
		/// the status and the button text to idle and returns false. Example: with rows 0 and 2
		/// checked and index 0, it returns at 0; once row 0 is unchecked, the next call stops at 2.
		/// </summary>
		private bool JumpToNextCheckedItem()
		{
			while (DownloadIndex < downloadOptions.Count)
			{
				if (fileList.Items[DownloadIndex].Checked == true)
				{
					return true;
				}
				DownloadIndex++;
			}

			DownloadIndex = 0;
			this.progressBar.Value = 0;
			downloadStatus = DownloadStatus.Idle;
			downloadButton.Text = "Download";

			return false;
		}

		/// <summary>
		/// Aborts the whole run: it stops polling, disposes the current transfer, clears every tick
		/// and re-enables the main form's buttons. OnDownloadComplete is not raised.
		/// </summary>
		private void StopDownload()
		{
			this.StopTimer();
			if (downloadFile != null)
			{
				downloadFile.Dispose();
			}

			downloadStatus = DownloadStatus.Idle;
			this.DisplayStatus();
			progressBar.Value = 0;
			downloadButton.Text = "Download";
			for (int x = 0; x < fileList.Items.Count; x++)
			{
				fileList.Items[x].Checked = false;
			}
			Global.MainForm.EnableButtons();
		}

		private string GetFileNameFromURL(string url)
		{
			return url.Substring(url.LastIndexOf( "/" ) + 1);
		}

		private void CreateEmulatorPath()
		{
			if (Directory.Exists(downloadPath) == false)
			{
				Directory.CreateDirectory(downloadPath);
			}
		}

		/// <summary>
		/// The row is assumed to be ticked, but it is checked again here, and nothing happens if it
		/// is not. A previous transfer is stopped and disposed before a new one takes its place.
		/// </summary>
		private void DownloadFile()
		{
			if ( fileList.Items[DownloadIndex].Checked == true )
			{
				if (downloadFile != null)
				{
					downloadFile.StopDownload();
					downloadFile.Dispose();
					downloadFile = null;
				}
				downloadError = "";

				this.downloadButton.Text = "Stop";
				downloadStatus = DownloadStatus.Downloading;
                Global.MainForm.DisableButtons();

				fileList.Items[DownloadIndex].Selected = true;
				this.DisplayStatus();

				// The temp file name comes from the URL, so two options with the same file name
				// share one temp path.
				downloadFile = new DownloadFile(this.GetCurrentOption().Url,Path.Combine(Path.GetTempPath(), this.GetFileNameFromURL(GetCurrentOption().Url)));
				this.StartTimer();
			}
		}
		/// <summary>
		/// Runs after each item, whatever its outcome. It deletes the temp file, unchecks the
		/// finished row and either starts the next ticked row or ends the run.
		/// </summary>
		private void DownloadNextFile()
		{
			try
			{
				// Failures while deleting are swallowed, so a locked temp file (for example, a
				// still-running installer) does not stop the queue.
				if (File.Exists(Path.Combine(Path.GetTempPath(), GetFileNameFromURL(GetCurrentOption().Url))))
				{
					File.Delete(Path.Combine(Path.GetTempPath(), GetFileNameFromURL(GetCurrentOption().Url)));
				}
			}
			catch
			{
			}

			// Unchecking the current row is what lets JumpToNextCheckedItem move past it; without
			// this, the same row would be found again.
			fileList.Items[DownloadIndex].Checked = false;
			progressBar.Value = 0;
			if (this.JumpToNextCheckedItem())
			{
				this.DownloadFile();
			}
			else
			{
				Global.MainForm.EnableButtons();
				if (OnDownloadComplete != null)
					OnDownloadComplete(emuProfiles, checkList);
			}
		}

		/// <summary>
		/// The four failure states show downloadError rather than fixed text, so that message must
		/// be set before the status changes.
		/// </summary>
		private void DisplayStatus()
		{
			switch (downloadStatus)
			{
				case DownloadStatus.Idle:
					downloadLabel.Text = "Idle.";
					break;
				case DownloadStatus.Downloading:
					downloadLabel.Text = "Downloading " + GetFileNameFromURL(GetCurrentOption().Url);
					break;
				case DownloadStatus.UnZipped:
					downloadLabel.Text = "UnZipped " + GetFileNameFromURL(GetCurrentOption().Url);
					break;
				case DownloadStatus.Launched:
					downloadLabel.Text = "Lauched " + GetFileNameFromURL(GetCurrentOption().Url);
					break;
				case DownloadStatus.DownloadFinished:
					downloadLabel.Text = "Download Finished.";
					break;
				case DownloadStatus.UnZipFinished:
					downloadLabel.Text = "UnZip Finished.";
					break;
				case DownloadStatus.LaunchFinished:
					downloadLabel.Text = "Launch Finished.";
					break;
				case DownloadStatus.DownloadError:
				case DownloadStatus.LaunchError:
				case DownloadStatus.UnZipError:
				case DownloadStatus.ThreadStopped:
					downloadLabel.Text = downloadError;
					break;
			}
		}

		/// <summary>
		/// Extracts the temp archive into downloadPath synchronously on the UI thread, then moves
		/// straight on to the next item.
		/// </summary>
		private void UnZipFile()
		{
			downloadStatus = DownloadStatus.UnZipped;
			this.DisplayStatus();
			UnzipFile.Unzip(downloadPath, Path.Combine(Path.GetTempPath(), GetFileNameFromURL(GetCurrentOption().Url)), true);
			progressBar.Value = 0;
			this.DownloadNextFile();
		}
		/// <summary>
		/// If the launch succeeds, the status stays Launched and LaunchFile restarts the timer. The
		/// queue then waits until ProcessExited sets LaunchFinished and a tick acts on it. If the
		/// launch fails, the error is shown and the queue moves on at once.
		/// </summary>
		private void LaunchExe()
		{

			downloadStatus = DownloadStatus.Launched;
			this.DisplayStatus();
			if (LaunchFile(Path.Combine(Path.GetTempPath(), GetFileNameFromURL(GetCurrentOption().Url))) == false)
			{
				this.DisplayStatus();
				progressBar.Value = 0;
				this.DownloadNextFile();
			}
		}

		private void StartTimer()
		{
			this.timerProgressBar.Enabled = true;
		}
		private void StopTimer()
		{
			this.timerProgressBar.Enabled = false;
		}

		private XmlOption GetCurrentOption()
		{
			return downloadOptions[DownloadIndex];
		}

		/// <summary>
		/// Raised when the launched program ends; it only changes the status, and the next timer
		/// tick does the follow-up.
		/// </summary>
		internal void ProcessExited(Object sender, EventArgs e)
		{
			((Process) sender).Close();	
			downloadStatus = DownloadStatus.LaunchFinished;
		}

		/// <summary>
		/// Returns proc.Start()'s result. On an exception it records LaunchError and its message
		/// for DisplayStatus and returns false. The timer is restarted only when no exception
		/// occurs.
		/// </summary>
		bool LaunchFile(string filename)
		{
			Process proc;
			bool	ret;

			try 
			{
				proc = new Process();
				proc.StartInfo.FileName = filename;
				proc.EnableRaisingEvents = true;
				proc.Exited += new EventHandler(this.ProcessExited);
				ret = proc.Start();
				this.StartTimer();
				return ret;
			}
			catch(Exception ex)
			{
				this.downloadStatus = DownloadStatus.LaunchError;
				this.downloadError = ex.Message;
			}
			return false;
		}

		/// <summary>
		/// Called on every tick after the status update. It stops the timer for each terminal
		/// state, shows it and resets to Idle before moving on. While Downloading or Launched it
		/// does nothing, so polling continues.
		/// </summary>
		private void ActionDownloadStatus()
		{
			switch (downloadStatus)
			{
				case DownloadStatus.DownloadError:
				case DownloadStatus.LaunchError:
				case DownloadStatus.UnZipError:
				{
					this.StopTimer();
					DisplayStatus();
					this.downloadStatus = DownloadStatus.Idle;
					this.DownloadNextFile();
					break;
				}
				case DownloadStatus.DownloadFinished:
				{
					this.StopTimer();
					this.DisplayStatus();
					this.downloadStatus = DownloadStatus.Idle;

					// The extension is compared in upper case, so "Emu.Zip" unzips and "setup.exe"
					// launches. Any other file goes straight to the next item.
					switch (Path.GetExtension(GetFileNameFromURL(GetCurrentOption().Url)).ToUpper())
					{
						case ".ZIP":
						{
							UnZipFile();
							break;
						}
						case ".EXE":
						{
							LaunchExe();
							break;
						}
						default:
						{
							this.DownloadNextFile();
							break;
						}
					}

					break;
				}
				case DownloadStatus.UnZipFinished:
				case DownloadStatus.LaunchFinished:
				case DownloadStatus.ThreadStopped:
				{
					this.StopTimer();
					this.DisplayStatus();
					this.downloadStatus = DownloadStatus.Idle;
					this.DownloadNextFile();
					break;
				}
			}
		}

		// timerHandler called by the timer interval
		private void timerProgressBar_Tick(object sender, EventArgs e)
		{
			// The progress bar keeps its default 0..100 range, so PercentComplete must stay in
			// that range. Checks are made in order: an error message wins over 100 %, and 100 %
			// wins over a stopped worker thread.
			progressBar.Value = downloadFile.PercentComplete;

			if (this.downloadStatus == DownloadStatus.Downloading)
			{
				if (downloadFile.ErrorMessage != null)
				{
					this.downloadStatus = DownloadStatus.DownloadError;
					this.downloadError = downloadFile.ErrorMessage;
				}
				else if (downloadFile.PercentComplete == 100)
				{
					this.downloadStatus = DownloadStatus.DownloadFinished;
				}
				else if ((downloadFile == null) || (downloadFile.ThreadState.ToString() == "Stopped"))
				{
					this.downloadStatus = DownloadStatus.ThreadStopped;
					this.downloadError = "Thread Stopped.";
				}
			}

			ActionDownloadStatus();
		}

		#region IDisposable Members

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}

		/// <summary>
		/// Dispose stops the download through StopDownload, which also clears the ticks and
		/// re-enables the main form's buttons. disposed is set even when disposing is false.
		/// </summary>
		private void Dispose(bool disposing)
		{
			if (!disposed)
			{
				if (disposing)
				{
					StopDownload();
					if (downloadFile != null)
						downloadFile.Dispose();
				}
			}
			disposed = true;
		}

		#endregion
	}
}
