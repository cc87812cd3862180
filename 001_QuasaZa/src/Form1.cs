/*
 * A Windows Forms window that works with stations through the IBHNETLib COM object. The
 * constructor lists the available station names in a combo box, and Connect opens a link using the
 * address, rack and slot typed into the text boxes. Buttons then read or write single values, and
 * a timer polls a 16-byte block and shows it in a list. SPS, SPS_2 and SPS_3 are casts of one
 * object created in the constructor, so a connection opened through SPS_3 serves the calls made
 * through SPS. The connected flag gates every transfer handler, and each failure is caught and
 * shown only as a generic "Error" box.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using IBHNETLib;

namespace QuasaZa
{
	/// <summary>
	/// Summary description for Form1.
	/// </summary>
	public class Form1 : System.Windows.Forms.Form
	{
		/// <summary>
		/// Filled by the constructor's station enumeration; its Text, which may also be typed by
		/// hand, is the station name passed to Connect_DP.
		/// </summary>
		private System.Windows.Forms.ComboBox PLCNames;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
        /// <summary>
        /// SPS, SPS_2 and SPS_3 are three interface views of one COM instance, so they share a
        /// single connection state.
        /// </summary>
        IIBHnetClass     SPS;
        IIIBHnet2        SPS_2;
        IIIBHnet3        SPS_3;
		private System.Windows.Forms.TextBox MPIAdr;
		private System.Windows.Forms.Button Connect;
		private System.Windows.Forms.Button Disconnect;
		private System.Windows.Forms.GroupBox ConnectBox;
		private System.Windows.Forms.GroupBox InfoBox;
		private System.Windows.Forms.TextBox MLFBBox;
		private System.Windows.Forms.Label MLFB;
		private System.Windows.Forms.Button ReadMLFB;
		private System.Windows.Forms.Label State;
        private System.Windows.Forms.TextBox StateBox;
		private System.Windows.Forms.GroupBox BulkBox;
        private System.Windows.Forms.Label Copyright;
		private System.Windows.Forms.Button StartBulk;
		private System.Windows.Forms.Button StopBulk;
		private System.Windows.Forms.Label ClockBulk;
        private System.Windows.Forms.TextBox BulkClk;
        private System.Windows.Forms.Timer timer1;
        private System.Windows.Forms.ListBox ValueBox;
        private GroupBox SingleValBox;
        private TextBox MD10_Box;
        private Button MD10_Read;
        private Button MD10_Write;
        private Button Write_Bulk;
        private CheckBox M54Box;
        private Button ReadM54;
        private Button WriteM54;
        private TextBox MW_20Box;
        private Button ReadMW20;
        private Button WriteMW20;
        private TextBox DB20_Box;
        private Button ReadDB20;
        private Button WriteDB20;
        private Label label1;
        private Label label2;
        private Label label3;
        /// <summary>
        /// Set only by a successful Connect_DP and cleared by Disconnect; every read and write
        /// handler does nothing while it is false.
        /// </summary>
        private bool connected = false;
        private TextBox tbSlot;
        private TextBox tbRack;
        private CheckBox checkConnect;
        private Label label4;
        private Button WriteDB10;
        private Button ReadDB10;
        private TextBox DB10_Box;
        private RadioButton rbReal;
        private RadioButton rbDWord;
        private RadioButton rbWord;
        private RadioButton rbByte;
        private CheckBox cbHex;
        private Label label6;
        private Label label5;

        /// <summary>
        /// Re-entrancy guard for timer1_Tick, because that handler pumps messages through
        /// Application.DoEvents and a nested Tick could otherwise start while a read is still in
        /// progress.
        /// </summary>
        private bool inTimer = false;

		public Form1()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
            // Passed by ref so FirstStation and NextStation can overwrite it with each station
            // name in turn.
            string sName = "";

            PLCNames.Items.Clear();

            SPS = new IIBHnetClass();
            // Interface casts on the COM object; later calls use SPS_3 for Connect_DP and the
            // block transfers.
            SPS_2 = (IIIBHnet2) SPS;
            SPS_3 = (IIIBHnet3) SPS;


            // Enumerates stations until a call leaves sName empty, adding each name to the combo
            // box.
            SPS.FirstStation(ref sName);
            while ( sName != "" )
            {
                PLCNames.Items.Add(sName);
                SPS.NextStation(ref sName);
            }//while

            // Preselects the first station so Connect has a name to use without user input; with
            // no stations the combo stays empty.
            if (PLCNames.Items.Count > 0)
            {
                PLCNames.SelectedIndex = 0;
            }

            
		} // Form1

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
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
            this.components = new System.ComponentModel.Container();
            this.PLCNames = new System.Windows.Forms.ComboBox();
            this.MPIAdr = new System.Windows.Forms.TextBox();
            this.Connect = new System.Windows.Forms.Button();
            this.Disconnect = new System.Windows.Forms.Button();
            this.ConnectBox = new System.Windows.Forms.GroupBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.checkConnect = new System.Windows.Forms.CheckBox();
            this.tbSlot = new System.Windows.Forms.TextBox();
            this.tbRack = new System.Windows.Forms.TextBox();
            this.InfoBox = new System.Windows.Forms.GroupBox();
            this.StateBox = new System.Windows.Forms.TextBox();
            this.State = new System.Windows.Forms.Label();
            this.ReadMLFB = new System.Windows.Forms.Button();
            this.MLFB = new System.Windows.Forms.Label();
            this.MLFBBox = new System.Windows.Forms.TextBox();
            this.BulkBox = new System.Windows.Forms.GroupBox();
            this.cbHex = new System.Windows.Forms.CheckBox();
            this.rbReal = new System.Windows.Forms.RadioButton();
            this.rbDWord = new System.Windows.Forms.RadioButton();
            this.rbWord = new System.Windows.Forms.RadioButton();
            this.rbByte = new System.Windows.Forms.RadioButton();
            this.Write_Bulk = new System.Windows.Forms.Button();
            this.ValueBox = new System.Windows.Forms.ListBox();
            this.BulkClk = new System.Windows.Forms.TextBox();
            this.ClockBulk = new System.Windows.Forms.Label();
            this.StopBulk = new System.Windows.Forms.Button();
            this.StartBulk = new System.Windows.Forms.Button();
            this.Copyright = new System.Windows.Forms.Label();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.SingleValBox = new System.Windows.Forms.GroupBox();
            this.label4 = new System.Windows.Forms.Label();
            this.WriteDB10 = new System.Windows.Forms.Button();
            this.ReadDB10 = new System.Windows.Forms.Button();
            this.DB10_Box = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.WriteDB20 = new System.Windows.Forms.Button();
            this.ReadDB20 = new System.Windows.Forms.Button();
            this.DB20_Box = new System.Windows.Forms.TextBox();
            this.WriteMW20 = new System.Windows.Forms.Button();
            this.ReadMW20 = new System.Windows.Forms.Button();
            this.MW_20Box = new System.Windows.Forms.TextBox();
            this.WriteM54 = new System.Windows.Forms.Button();
            this.ReadM54 = new System.Windows.Forms.Button();
            this.M54Box = new System.Windows.Forms.CheckBox();
            this.MD10_Write = new System.Windows.Forms.Button();
            this.MD10_Read = new System.Windows.Forms.Button();
            this.MD10_Box = new System.Windows.Forms.TextBox();
            this.ConnectBox.SuspendLayout();
            this.InfoBox.SuspendLayout();
            this.BulkBox.SuspendLayout();
            this.SingleValBox.SuspendLayout();
            this.SuspendLayout();
            // 
            // PLCNames
            // 
            this.PLCNames.DropDownWidth = 168;
            this.PLCNames.Location = new System.Drawing.Point(9, 32);
            this.PLCNames.Name = "PLCNames";
            this.PLCNames.Size = new System.Drawing.Size(154, 21);
            this.PLCNames.TabIndex = 0;
            // 
            // MPIAdr
            // 
            this.MPIAdr.Location = new System.Drawing.Point(169, 33);
            this.MPIAdr.Name = "MPIAdr";
            this.MPIAdr.Size = new System.Drawing.Size(31, 20);
            this.MPIAdr.TabIndex = 1;
            this.MPIAdr.Text = "2";
            // 
            // Connect
            // 
            this.Connect.Location = new System.Drawing.Point(24, 67);
            this.Connect.Name = "Connect";
            this.Connect.Size = new System.Drawing.Size(111, 23);
            this.Connect.TabIndex = 2;
            this.Connect.Text = "Connect";
            this.Connect.Click += new System.EventHandler(this.Connect_Click);
            // 
            // Disconnect
            // 
            this.Disconnect.Location = new System.Drawing.Point(161, 59);
            this.Disconnect.Name = "Disconnect";
            this.Disconnect.Size = new System.Drawing.Size(107, 23);
            this.Disconnect.TabIndex = 3;
            this.Disconnect.Text = "Disconnect";
            this.Disconnect.Click += new System.EventHandler(this.Disconnect_Click);
            // 
            // ConnectBox
            // 
            this.ConnectBox.Controls.Add(this.label6);
            this.ConnectBox.Controls.Add(this.label5);
            this.ConnectBox.Controls.Add(this.checkConnect);
            this.ConnectBox.Controls.Add(this.tbSlot);
            this.ConnectBox.Controls.Add(this.tbRack);
            this.ConnectBox.Controls.Add(this.PLCNames);
            this.ConnectBox.Controls.Add(this.MPIAdr);
            this.ConnectBox.Controls.Add(this.Disconnect);
            this.ConnectBox.Location = new System.Drawing.Point(16, 8);
            this.ConnectBox.Name = "ConnectBox";
            this.ConnectBox.Size = new System.Drawing.Size(280, 93);
            this.ConnectBox.TabIndex = 4;
            this.ConnectBox.TabStop = false;
            this.ConnectBox.Text = "Connect";
            // 
            // label6
            // 
            this.label6.Location = new System.Drawing.Point(166, 14);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(108, 16);
            this.label6.TabIndex = 6;
            this.label6.Text = "DPAdr - Rack- Slot";
            this.label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // label5
            // 
            this.label5.Location = new System.Drawing.Point(6, 13);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(170, 16);
            this.label5.TabIndex = 5;
            this.label5.Text = "Station";
            this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // checkConnect
            // 
            this.checkConnect.AutoSize = true;
            this.checkConnect.Enabled = false;
            this.checkConnect.Location = new System.Drawing.Point(125, 64);
            this.checkConnect.Name = "checkConnect";
            this.checkConnect.Size = new System.Drawing.Size(15, 14);
            this.checkConnect.TabIndex = 4;
            this.checkConnect.UseVisualStyleBackColor = true;
            // 
            // tbSlot
            // 
            this.tbSlot.Location = new System.Drawing.Point(243, 33);
            this.tbSlot.Name = "tbSlot";
            this.tbSlot.Size = new System.Drawing.Size(31, 20);
            this.tbSlot.TabIndex = 3;
            this.tbSlot.Text = "2";
            // 
            // tbRack
            // 
            this.tbRack.Location = new System.Drawing.Point(206, 33);
            this.tbRack.Name = "tbRack";
            this.tbRack.Size = new System.Drawing.Size(31, 20);
            this.tbRack.TabIndex = 2;
            this.tbRack.Text = "0";
            // 
            // InfoBox
            // 
            this.InfoBox.Controls.Add(this.StateBox);
            this.InfoBox.Controls.Add(this.State);
            this.InfoBox.Controls.Add(this.ReadMLFB);
            this.InfoBox.Controls.Add(this.MLFB);
            this.InfoBox.Controls.Add(this.MLFBBox);
            this.InfoBox.Location = new System.Drawing.Point(302, 8);
            this.InfoBox.Name = "InfoBox";
            this.InfoBox.Size = new System.Drawing.Size(254, 93);
            this.InfoBox.TabIndex = 5;
            this.InfoBox.TabStop = false;
            this.InfoBox.Text = "PLC Infos";
            // 
            // StateBox
            // 
            this.StateBox.BackColor = System.Drawing.Color.Red;
            this.StateBox.Location = new System.Drawing.Point(58, 47);
            this.StateBox.Name = "StateBox";
            this.StateBox.Size = new System.Drawing.Size(118, 20);
            this.StateBox.TabIndex = 4;
            this.StateBox.Text = "Stop";
            this.StateBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
            // 
            // State
            // 
            this.State.Location = new System.Drawing.Point(18, 47);
            this.State.Name = "State";
            this.State.Size = new System.Drawing.Size(35, 16);
            this.State.TabIndex = 3;
            this.State.Text = "State";
            // 
            // ReadMLFB
            // 
            this.ReadMLFB.Location = new System.Drawing.Point(182, 23);
            this.ReadMLFB.Name = "ReadMLFB";
            this.ReadMLFB.Size = new System.Drawing.Size(59, 48);
            this.ReadMLFB.TabIndex = 2;
            this.ReadMLFB.Text = "Read";
            this.ReadMLFB.Click += new System.EventHandler(this.ReadMLFB_Click);
            // 
            // MLFB
            // 
            this.MLFB.Location = new System.Drawing.Point(18, 23);
            this.MLFB.Name = "MLFB";
            this.MLFB.Size = new System.Drawing.Size(35, 16);
            this.MLFB.TabIndex = 1;
            this.MLFB.Text = "MLFB";
            // 
            // MLFBBox
            // 
            this.MLFBBox.Location = new System.Drawing.Point(58, 23);
            this.MLFBBox.Name = "MLFBBox";
            this.MLFBBox.Size = new System.Drawing.Size(118, 20);
            this.MLFBBox.TabIndex = 0;
            // 
            // BulkBox
            // 
            this.BulkBox.Controls.Add(this.cbHex);
            this.BulkBox.Controls.Add(this.rbReal);
            this.BulkBox.Controls.Add(this.rbDWord);
            this.BulkBox.Controls.Add(this.rbWord);
            this.BulkBox.Controls.Add(this.rbByte);
            this.BulkBox.Controls.Add(this.ValueBox);
            this.BulkBox.Controls.Add(this.BulkClk);
            this.BulkBox.Controls.Add(this.ClockBulk);
            this.BulkBox.Controls.Add(this.StopBulk);
            this.BulkBox.Controls.Add(this.StartBulk);
            this.BulkBox.Location = new System.Drawing.Point(302, 103);
            this.BulkBox.Name = "BulkBox";
            this.BulkBox.Size = new System.Drawing.Size(254, 261);
            this.BulkBox.TabIndex = 6;
            this.BulkBox.TabStop = false;
            this.BulkBox.Text = "Read Bulk from DB10.DBD0 to DB10.DBD15";
            // 
            // cbHex
            // 
            this.cbHex.AutoSize = true;
            this.cbHex.Location = new System.Drawing.Point(16, 212);
            this.cbHex.Name = "cbHex";
            this.cbHex.Size = new System.Drawing.Size(48, 17);
            this.cbHex.TabIndex = 10;
            this.cbHex.Text = "HEX";
            this.cbHex.UseVisualStyleBackColor = true;
            // 
            // rbReal
            // 
            this.rbReal.AutoSize = true;
            this.rbReal.Location = new System.Drawing.Point(16, 189);
            this.rbReal.Name = "rbReal";
            this.rbReal.Size = new System.Drawing.Size(53, 17);
            this.rbReal.TabIndex = 9;
            this.rbReal.Text = "REAL";
            this.rbReal.UseVisualStyleBackColor = true;
            // 
            // rbDWord
            // 
            this.rbDWord.AutoSize = true;
            this.rbDWord.Location = new System.Drawing.Point(16, 166);
            this.rbDWord.Name = "rbDWord";
            this.rbDWord.Size = new System.Drawing.Size(68, 17);
            this.rbDWord.TabIndex = 8;
            this.rbDWord.Text = "DWORD";
            this.rbDWord.UseVisualStyleBackColor = true;
            // 
            // rbWord
            // 
            this.rbWord.AutoSize = true;
            this.rbWord.Location = new System.Drawing.Point(16, 143);
            this.rbWord.Name = "rbWord";
            this.rbWord.Size = new System.Drawing.Size(60, 17);
            this.rbWord.TabIndex = 7;
            this.rbWord.Text = "WORD";
            this.rbWord.UseVisualStyleBackColor = true;
            // 
            // rbByte
            // 
            this.rbByte.AutoSize = true;
            this.rbByte.Checked = true;
            this.rbByte.Location = new System.Drawing.Point(16, 120);
            this.rbByte.Name = "rbByte";
            this.rbByte.Size = new System.Drawing.Size(53, 17);
            this.rbByte.TabIndex = 6;
            this.rbByte.TabStop = true;
            this.rbByte.Text = "BYTE";
            this.rbByte.UseVisualStyleBackColor = true;
            // 
            // Write_Bulk
            // 
            this.Write_Bulk.Location = new System.Drawing.Point(406, 370);
            this.Write_Bulk.Name = "Write_Bulk";
            this.Write_Bulk.Size = new System.Drawing.Size(144, 24);
            this.Write_Bulk.TabIndex = 5;
            this.Write_Bulk.Text = "Reset MB4 to MB19 to 0";
            this.Write_Bulk.Click += new System.EventHandler(this.Write_Bulk_Click);
            // 
            // ValueBox
            // 
            this.ValueBox.Location = new System.Drawing.Point(118, 19);
            this.ValueBox.Name = "ValueBox";
            this.ValueBox.Size = new System.Drawing.Size(123, 212);
            this.ValueBox.TabIndex = 4;
            // 
            // BulkClk
            // 
            this.BulkClk.Location = new System.Drawing.Point(16, 94);
            this.BulkClk.Name = "BulkClk";
            this.BulkClk.Size = new System.Drawing.Size(64, 20);
            this.BulkClk.TabIndex = 3;
            this.BulkClk.Text = "1000";
            // 
            // ClockBulk
            // 
            this.ClockBulk.Location = new System.Drawing.Point(16, 78);
            this.ClockBulk.Name = "ClockBulk";
            this.ClockBulk.Size = new System.Drawing.Size(40, 30);
            this.ClockBulk.TabIndex = 2;
            this.ClockBulk.Text = "Clock";
            // 
            // StopBulk
            // 
            this.StopBulk.Location = new System.Drawing.Point(16, 46);
            this.StopBulk.Name = "StopBulk";
            this.StopBulk.Size = new System.Drawing.Size(64, 23);
            this.StopBulk.TabIndex = 1;
            this.StopBulk.Text = "Stop";
            this.StopBulk.Click += new System.EventHandler(this.StopBulk_Click);
            // 
            // StartBulk
            // 
            this.StartBulk.Location = new System.Drawing.Point(16, 16);
            this.StartBulk.Name = "StartBulk";
            this.StartBulk.Size = new System.Drawing.Size(64, 24);
            this.StartBulk.TabIndex = 0;
            this.StartBulk.Text = "Start";
            this.StartBulk.Click += new System.EventHandler(this.StartBulk_Click);
            // 
            // Copyright
            // 
            this.Copyright.Location = new System.Drawing.Point(208, 376);
            this.Copyright.Name = "Copyright";
            this.Copyright.Size = new System.Drawing.Size(192, 23);
            this.Copyright.TabIndex = 7;
            this.Copyright.Text = "Copyright (c) 2013  Example Controls Ltd";
            // 
            // timer1
            // 
            this.timer1.Interval = 1000;
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // SingleValBox
            // 
            this.SingleValBox.Controls.Add(this.label4);
            this.SingleValBox.Controls.Add(this.WriteDB10);
            this.SingleValBox.Controls.Add(this.ReadDB10);
            this.SingleValBox.Controls.Add(this.DB10_Box);
            this.SingleValBox.Controls.Add(this.label3);
            this.SingleValBox.Controls.Add(this.label2);
            this.SingleValBox.Controls.Add(this.label1);
            this.SingleValBox.Controls.Add(this.WriteDB20);
            this.SingleValBox.Controls.Add(this.ReadDB20);
            this.SingleValBox.Controls.Add(this.DB20_Box);
            this.SingleValBox.Controls.Add(this.WriteMW20);
            this.SingleValBox.Controls.Add(this.ReadMW20);
            this.SingleValBox.Controls.Add(this.MW_20Box);
            this.SingleValBox.Controls.Add(this.WriteM54);
            this.SingleValBox.Controls.Add(this.ReadM54);
            this.SingleValBox.Controls.Add(this.M54Box);
            this.SingleValBox.Controls.Add(this.MD10_Write);
            this.SingleValBox.Controls.Add(this.MD10_Read);
            this.SingleValBox.Controls.Add(this.MD10_Box);
            this.SingleValBox.Location = new System.Drawing.Point(16, 103);
            this.SingleValBox.Name = "SingleValBox";
            this.SingleValBox.Size = new System.Drawing.Size(280, 261);
            this.SingleValBox.TabIndex = 8;
            this.SingleValBox.TabStop = false;
            this.SingleValBox.Text = "SingleVals";
            // 
            // label4
            // 
            this.label4.Location = new System.Drawing.Point(16, 207);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(112, 16);
            this.label4.TabIndex = 18;
            this.label4.Text = "DB10.DBD0 (REAL)";
            // 
            // WriteDB10
            // 
            this.WriteDB10.Location = new System.Drawing.Point(195, 223);
            this.WriteDB10.Name = "WriteDB10";
            this.WriteDB10.Size = new System.Drawing.Size(73, 24);
            this.WriteDB10.TabIndex = 17;
            this.WriteDB10.Text = "Write";
            this.WriteDB10.Click += new System.EventHandler(this.WriteDB10_Click);
            // 
            // ReadDB10
            // 
            this.ReadDB10.Location = new System.Drawing.Point(114, 223);
            this.ReadDB10.Name = "ReadDB10";
            this.ReadDB10.Size = new System.Drawing.Size(73, 24);
            this.ReadDB10.TabIndex = 16;
            this.ReadDB10.Text = "Read";
            this.ReadDB10.Click += new System.EventHandler(this.ReadDB10_Click);
            // 
            // DB10_Box
            // 
            this.DB10_Box.Location = new System.Drawing.Point(16, 223);
            this.DB10_Box.Name = "DB10_Box";
            this.DB10_Box.Size = new System.Drawing.Size(92, 20);
            this.DB10_Box.TabIndex = 15;
            this.DB10_Box.Text = "0";
            // 
            // label3
            // 
            this.label3.Location = new System.Drawing.Point(16, 64);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(64, 16);
            this.label3.TabIndex = 14;
            this.label3.Text = "MW20";
            // 
            // label2
            // 
            this.label2.Location = new System.Drawing.Point(16, 112);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(64, 16);
            this.label2.TabIndex = 13;
            this.label2.Text = "MD10";
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(16, 160);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(72, 16);
            this.label1.TabIndex = 12;
            this.label1.Text = "DB20.DBW4";
            // 
            // WriteDB20
            // 
            this.WriteDB20.Location = new System.Drawing.Point(195, 176);
            this.WriteDB20.Name = "WriteDB20";
            this.WriteDB20.Size = new System.Drawing.Size(73, 24);
            this.WriteDB20.TabIndex = 11;
            this.WriteDB20.Text = "Write";
            this.WriteDB20.Click += new System.EventHandler(this.WriteDB20_Click);
            // 
            // ReadDB20
            // 
            this.ReadDB20.Location = new System.Drawing.Point(114, 176);
            this.ReadDB20.Name = "ReadDB20";
            this.ReadDB20.Size = new System.Drawing.Size(73, 24);
            this.ReadDB20.TabIndex = 10;
            this.ReadDB20.Text = "Read";
            this.ReadDB20.Click += new System.EventHandler(this.ReadDB20_Click);
            // 
            // DB20_Box
            // 
            this.DB20_Box.Location = new System.Drawing.Point(16, 176);
            this.DB20_Box.Name = "DB20_Box";
            this.DB20_Box.Size = new System.Drawing.Size(92, 20);
            this.DB20_Box.TabIndex = 9;
            this.DB20_Box.Text = "0";
            // 
            // WriteMW20
            // 
            this.WriteMW20.Location = new System.Drawing.Point(195, 80);
            this.WriteMW20.Name = "WriteMW20";
            this.WriteMW20.Size = new System.Drawing.Size(73, 24);
            this.WriteMW20.TabIndex = 8;
            this.WriteMW20.Text = "Write";
            this.WriteMW20.Click += new System.EventHandler(this.WriteMW20_Click);
            // 
            // ReadMW20
            // 
            this.ReadMW20.Location = new System.Drawing.Point(114, 80);
            this.ReadMW20.Name = "ReadMW20";
            this.ReadMW20.Size = new System.Drawing.Size(73, 24);
            this.ReadMW20.TabIndex = 7;
            this.ReadMW20.Text = "Read";
            this.ReadMW20.Click += new System.EventHandler(this.ReadMW20_Click);
            // 
            // MW_20Box
            // 
            this.MW_20Box.Location = new System.Drawing.Point(16, 80);
            this.MW_20Box.Name = "MW_20Box";
            this.MW_20Box.Size = new System.Drawing.Size(92, 20);
            this.MW_20Box.TabIndex = 6;
            this.MW_20Box.Text = "0";
            // 
            // WriteM54
            // 
            this.WriteM54.Location = new System.Drawing.Point(195, 32);
            this.WriteM54.Name = "WriteM54";
            this.WriteM54.Size = new System.Drawing.Size(73, 24);
            this.WriteM54.TabIndex = 5;
            this.WriteM54.Text = "Write";
            this.WriteM54.Click += new System.EventHandler(this.WriteM54_Click);
            // 
            // ReadM54
            // 
            this.ReadM54.Location = new System.Drawing.Point(114, 32);
            this.ReadM54.Name = "ReadM54";
            this.ReadM54.Size = new System.Drawing.Size(73, 24);
            this.ReadM54.TabIndex = 4;
            this.ReadM54.Text = "Read";
            this.ReadM54.Click += new System.EventHandler(this.ReadM54_Click);
            // 
            // M54Box
            // 
            this.M54Box.Location = new System.Drawing.Point(24, 32);
            this.M54Box.Name = "M54Box";
            this.M54Box.Size = new System.Drawing.Size(76, 24);
            this.M54Box.TabIndex = 3;
            this.M54Box.Text = "M5.4";
            this.M54Box.CheckedChanged += new System.EventHandler(this.M54Box_CheckedChanged);
            // 
            // MD10_Write
            // 
            this.MD10_Write.Location = new System.Drawing.Point(195, 128);
            this.MD10_Write.Name = "MD10_Write";
            this.MD10_Write.Size = new System.Drawing.Size(73, 24);
            this.MD10_Write.TabIndex = 2;
            this.MD10_Write.Text = "Write";
            this.MD10_Write.Click += new System.EventHandler(this.MD10_Write_Click);
            // 
            // MD10_Read
            // 
            this.MD10_Read.Location = new System.Drawing.Point(114, 128);
            this.MD10_Read.Name = "MD10_Read";
            this.MD10_Read.Size = new System.Drawing.Size(73, 24);
            this.MD10_Read.TabIndex = 1;
            this.MD10_Read.Text = "Read";
            this.MD10_Read.Click += new System.EventHandler(this.MD10_Read_Click);
            // 
            // MD10_Box
            // 
            this.MD10_Box.Location = new System.Drawing.Point(16, 128);
            this.MD10_Box.Name = "MD10_Box";
            this.MD10_Box.Size = new System.Drawing.Size(92, 20);
            this.MD10_Box.TabIndex = 0;
            this.MD10_Box.Text = "0";
            // 
            // Form1
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(572, 402);
            this.Controls.Add(this.SingleValBox);
            this.Controls.Add(this.Copyright);
            this.Controls.Add(this.BulkBox);
            this.Controls.Add(this.InfoBox);
            this.Controls.Add(this.Connect);
            this.Controls.Add(this.Write_Bulk);
            this.Controls.Add(this.ConnectBox);
            this.Name = "Form1";
            this.Text = "Form1";
            this.ConnectBox.ResumeLayout(false);
            this.ConnectBox.PerformLayout();
            this.InfoBox.ResumeLayout(false);
            this.InfoBox.PerformLayout();
            this.BulkBox.ResumeLayout(false);
            this.BulkBox.PerformLayout();
            this.SingleValBox.ResumeLayout(false);
            this.SingleValBox.PerformLayout();
            this.ResumeLayout(false);

        }
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			// Constructing the form creates the COM object and enumerates stations before the
			// window is shown.
			Application.Run(new Form1());
		}

        private void Connect_Click(object sender, System.EventArgs e)
        {
            // A second Connect while connected is ignored; Disconnect must run first.
            if (!connected)
            {
                try
                {
                    // Convert.ToInt32 throws on empty or non-numeric text, which the catch turns
                    // into the generic error and a cleared connection state.
                    Int32 iAdrMPI =  System.Convert.ToInt32(MPIAdr.Text, 10);

                    Int32 iRack   =  System.Convert.ToInt32(tbRack.Text);
                    Int32 iSlot   =  System.Convert.ToInt32(tbSlot.Text);

                    // The flag and check box are set only after this call returns, so a throwing
                    // connect leaves both false.
                    SPS_3.Connect_DP(PLCNames.Text, iAdrMPI, iRack, iSlot);
                    connected = true;
                    checkConnect.Checked = true;
                }
                catch
                {
                    connected = false;

                    checkConnect.Checked = false;
                    MessageBox.Show("Error");
                }
            }
        } // Connect_Click

        private void ReadMLFB_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    MLFBBox.Text = SPS.PLC_Mlfb.ToString();
                    // Any PLC_Run value other than 1 is shown as a red "Stop".
                    if (SPS.PLC_Run == 1)
                    {
                        StateBox.BackColor = System.Drawing.Color.Lime;
                        StateBox.Text = "Run";
                    } else
                    {
                        StateBox.BackColor = System.Drawing.Color.Red;
                        StateBox.Text = "Stop";
                    } // else
                }
                catch
                {
                    MessageBox.Show("Error");
                } // catch
            } // if connected
        } // ReadMLFB_Click

        private void StartBulk_Click(object sender, System.EventArgs e)
        {
            try
            {
                Int32 iClock = System.Convert.ToInt32(BulkClk.Text, 10);
                // Clamps the polling interval to 10 to 10000 ms; for example "5" becomes 10 and
                // "20000" becomes 10000, while non-numeric text leaves the timer unchanged.
                if (iClock < 10)
                {
                    iClock = 10;
                }
                if (iClock > 10000)
                {
                    iClock = 10000;
                }
                // Setting Interval before Enabled means a restart with a new value takes effect
                // right away.
                timer1.Interval = iClock;
                timer1.Enabled = true;
            }
            catch
            {
                MessageBox.Show("Error");
            }
        } // StartBulk_Click


        private void timer1_Tick(object sender, System.EventArgs e)
        { // timer1_Tick
            int Index;
            int iLen;

            if (inTimer)
                return;

            inTimer = true;

            // The list is cleared on every tick, so it empties while disconnected and shows only
            // the newest block.
            ValueBox.Items.Clear();

            if (connected)
            {
                try
                {
                    // The default of 4 covers both the DWORD and REAL radio buttons, since both
                    // decode 4-byte groups.
                    int iTypeLen = 4;    // DWORD/REAL
                    if (rbWord.Checked)
                    {
                        iTypeLen = 2;
                    }
                    else if (rbByte.Checked)
                    {
                        iTypeLen = 1;
                    }   

                    uint uiValue;
                    int iValue;
                    byte[] bTemp;
                    float fValue;
                    ushort usValue;
                    object pObject = new object();

                    // 16 bytes give 16 entries as BYTE, 8 as WORD and 4 as DWORD or REAL; each
                    // loop steps by its type length, so it never reads past the buffer.
                    iLen = 16;


                    // The COM call returns the data as an object; the cast below throws if it is
                    // not a byte[], which stops the timer through the catch.
                    SPS_3.DotNetReadVals(68, 0, 10, iLen, ref pObject);
                    byte[] bBuffer = (byte[]) pObject;
                    if (iTypeLen == 1)
                    {
                        Index = 0;
                        while (Index < iLen)
                        {
                            if (cbHex.Checked == true)
                            {
                                ValueBox.Items.Add(bBuffer[Index].ToString("X"));  // Byte
                            }
                            else
                            {
                                ValueBox.Items.Add(bBuffer[Index].ToString());  // Byte
                            }
                            Index += 1;
                        }

                    } else if (iTypeLen == 2)
                    {
                        Index = 0;
                        while (Index < iLen)
                        {
                            // The block is treated as most significant byte first, while
                            // BitConverter uses host order, so the bytes are reversed. For
                            // example, bytes 01 02 first read as 0x0201 and after the swap give
                            // 0x0102, which is 258.
                            usValue = BitConverter.ToUInt16(bBuffer, Index);
                            bTemp = BitConverter.GetBytes(usValue);
                            Array.Reverse(bTemp);
                            usValue = BitConverter.ToUInt16(bTemp, 0);
                            if (cbHex.Checked == true)
                            {
                                ValueBox.Items.Add(usValue.ToString("X"));
                            }
                            else
                            {
                                ValueBox.Items.Add(usValue.ToString());
                            }
                            Index += 2;
                        }

                    } else
                    {   // DWORD/REAL

                        Index = 0;
                        while (Index < iLen)
                        {
                            uiValue = BitConverter.ToUInt32(bBuffer, Index);
                            bTemp = BitConverter.GetBytes(uiValue);
                            Array.Reverse(bTemp);

                            // HEX takes precedence over the DWORD/REAL choice and shows the raw
                            // unsigned bits. For example, bytes 3F 80 00 00 appear as 3F800000 in
                            // HEX, as 1065353216 as DWORD, and as 1 as REAL under IEEE 754.
                            if (cbHex.Checked == true)
                            {
                                uiValue = BitConverter.ToUInt32(bTemp, 0);
                                ValueBox.Items.Add(uiValue.ToString("X"));
                            }
                            else if (rbDWord.Checked == true)
                            {
                                iValue = BitConverter.ToInt32(bTemp, 0);
                                ValueBox.Items.Add(iValue.ToString());
                            }
                            else
                            {
                                fValue = BitConverter.ToSingle(bTemp, 0);
                                ValueBox.Items.Add(fValue.ToString());
                            }
                            Index += 4;
                        }
                        
                    }
                    
               }
               catch
               {
                    // The timer is disabled before the modal message box, so ticks do not keep
                    // failing and stacking error boxes.
                    timer1.Enabled = false;
                    MessageBox.Show("Error");

               }
           } // if

            // Lets the UI repaint between ticks; the inTimer flag is reset only afterwards, so any
            // Tick dispatched here returns at once.
            Application.DoEvents();
            inTimer = false;

         } // timer1_Tick


        private void StopBulk_Click(object sender, System.EventArgs e)
        {
            timer1.Enabled = false;
        }

        private void MD10_Write_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    // Text that fails to parse as an Int32 is caught and reported like a transfer
                    // error.
                    SPS.set_MD(10, System.Convert.ToInt32(MD10_Box.Text));
                }
                catch
                {
                    MessageBox.Show("Error");
                }

            } // if connected

        }

        private void MD10_Read_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    int iValue = SPS.get_MD(10);
                    MD10_Box.Text = iValue.ToString();
                }
                catch
                {
                    MessageBox.Show("Error");
                }

            } // if connected

        }

        private void Disconnect_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    // Polling stops before the link is closed so no tick reads through a closed
                    // connection.
                    timer1.Enabled = false;
                    SPS.Disconnect();
                    connected = false;
                    checkConnect.Checked = false;

                }
                catch
                {
                    // Even a failed Disconnect clears the state, so the user can try Connect
                    // again.
                    connected = false;
                    checkConnect.Checked = false;
                    MessageBox.Show("Error");
                }
            } // if connected
        }

        private void Write_Bulk_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    int iLen = 16;
                    // A new byte array is zero-filled by .NET, so this writes 16 zero bytes.
                    byte[] bBytes = new byte[iLen];

                    // Stops the polling timer on failure, as the block read does.
                    SPS_3.DotNetWriteVals(77, 4, 0, iLen, bBytes);

                }
                catch
                {
                    timer1.Enabled = false;
                    MessageBox.Show("Error");

                }
            } // if connected

        }

        private void ReadM54_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    int iValue = SPS.get_M(5, 4);
                    // Only a returned 1 checks the box; any other value clears it.
                    if (iValue == 1)
                    {
                        M54Box.Checked = true;
                    }
                    else
                    {
                        M54Box.Checked = false;
                    }

                }
                catch
                {
                    MessageBox.Show("Error");
                }

            } // if connected

        }

        private void WriteM54_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    // The check box state is written as 1 or 0.
                    if (M54Box.Checked == true)
                    {
                        SPS.set_M(5, 4, 1);
                    }
                    else
                    {
                        SPS.set_M(5, 4, 0);
                    }
                }
                catch
                {
                    MessageBox.Show("Error");
                }

            } // if connected
        }

        private void ReadMW20_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    // The returned int is shown as is, with no byte swapping, unlike the block
                    // reads.
                    int iValue = SPS.get_MW(20);
                    MW_20Box.Text = iValue.ToString();
                }
                catch
                {
                    MessageBox.Show("Error");
                }

            } // if connected
        }

        private void WriteMW20_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    SPS.set_MW(20, System.Convert.ToInt32(MW_20Box.Text));
                }
                catch
                {
                    MessageBox.Show("Error");
                }
            } // if connected
        }

        private void ReadDB20_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    DB20_Box.Text = SPS.get_DW(20, 4).ToString();
                }
                catch
                {
                    MessageBox.Show("Error");
                }

            } // if connected
        }

        private void WriteDB20_Click(object sender, System.EventArgs e)
        {
            if (connected)
            {
                try
                {
                    SPS.set_DW(20, 4, System.Convert.ToInt32(DB20_Box.Text));
                }
                catch
                {
                    MessageBox.Show("Error");
                }

            } // if connected
        }

        private void M54Box_CheckedChanged(object sender, EventArgs e)
        {

        }

        private void ReadDB10_Click(object sender, EventArgs e)
        {  // ReadDB10_Click

            if (connected)
            {
                try
                {
                float fValue;
                byte[] bTemp;

                object pObject = new object();
                // Reads the same first 4 bytes that the bulk poll shows as its first REAL entry.
                SPS_3.DotNetReadVals(68, 0, 10, 4, ref pObject);            // REAL 
                bTemp = (byte[])pObject;



                // Reverses the 4 bytes from the order the code treats as most significant first
                // into host order before decoding them as a float.
                Array.Reverse(bTemp);

                fValue = BitConverter.ToSingle(bTemp, 0);


                DB10_Box.Text =  fValue.ToString();
                }
                catch
                {
                    MessageBox.Show("Error");
                }
            } // if connected

        } // ReadDB10_Click

        private void WriteDB10_Click(object sender, EventArgs e)
        {
            if (connected)
            {
                try
                {
                    // Convert.ToSingle and the float's ToString both use the current culture, so
                    // the decimal separator typed here must match the system settings.
                    byte[] bTemp = BitConverter.GetBytes(Convert.ToSingle(DB10_Box.Text));


                    Array.Reverse(bTemp);


                    // The bytes are reversed before the write so the station receives the same
                    // byte order that ReadDB10 expects.
                    SPS_3.DotNetWriteVals(68, 0, 10, 4, bTemp);

                }
                catch
                {
                    MessageBox.Show("Error");
                }
            }  // if connected

        }
    } // class Form1
}
