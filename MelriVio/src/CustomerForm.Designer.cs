namespace MelriVio
{
	partial class CustomerForm
	{
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		/// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
		protected override void Dispose( bool disposing )
		{
			if( disposing && ( components != null ) )
			{
				components.Dispose();
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.dataItemUserControl = new MelriVio.CustomerUserControl();
			this.SuspendLayout();
			// 
			// dataItemUserControl
			// 
			this.dataItemUserControl.BackColor = System.Drawing.Color.FromArgb( ( (int)( ( (byte)( 233 ) ) ) ), ( (int)( ( (byte)( 237 ) ) ) ), ( (int)( ( (byte)( 241 ) ) ) ) );
			this.dataItemUserControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.dataItemUserControl.Font = new System.Drawing.Font( "Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ( (byte)( 0 ) ) );
			this.dataItemUserControl.Location = new System.Drawing.Point( 0, 145 );
			this.dataItemUserControl.Name = "dataItemUserControl";
			this.dataItemUserControl.Padding = new System.Windows.Forms.Padding( 10 );
			this.dataItemUserControl.Size = new System.Drawing.Size( 990, 545 );
			this.dataItemUserControl.TabIndex = 2;
			// 
			// CustomerForm
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF( 6F, 13F );
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size( 990, 690 );
			this.Controls.Add( this.dataItemUserControl );
			this.DataItemName = "Customer";
			this.Location = new System.Drawing.Point( 0, 0 );
			this.Name = "CustomerForm";
			this.Text = "CustomerForm";
			this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
			this.Load += new System.EventHandler( this.CustomerForm_Load );
			this.Controls.SetChildIndex( this.dataItemUserControl, 0 );
			this.ResumeLayout( false );
		}

		#endregion

		private CustomerUserControl dataItemUserControl;
	}
}
