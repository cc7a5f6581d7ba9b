namespace MelriVio {
	partial class DataListUserControl {
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		protected internal System.ComponentModel.BackgroundWorker LoadCacheBackgroundWorker;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose(bool disposing) {
			if (disposing && (components != null)) {
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Component Designer generated code

		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			this.LoadCacheBackgroundWorker = new System.ComponentModel.BackgroundWorker();
			this.SuspendLayout();
			// 
			// LoadCacheBackgroundWorker
			// 
			this.LoadCacheBackgroundWorker.WorkerReportsProgress = true;
			this.LoadCacheBackgroundWorker.WorkerSupportsCancellation = true;
			this.LoadCacheBackgroundWorker.DoWork += new System.ComponentModel.DoWorkEventHandler(this.LoadCacheBackgroundWorker_DoWork);
			this.LoadCacheBackgroundWorker.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.LoadCacheBackgroundWorker_ProgressChanged);
			this.LoadCacheBackgroundWorker.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.LoadCacheBackgroundWorker_RunWorkerCompleted);
			// 
			// DataListUserControl
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.Name = "DataListUserControl";
			this.Size = new System.Drawing.Size(596, 371);
			this.ResumeLayout(false);

		}

		#endregion
	}
}
