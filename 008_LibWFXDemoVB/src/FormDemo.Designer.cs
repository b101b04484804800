namespace LibWFXDemo_VB
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using Xceed.Grid;
    using Xceed.Grid.Collections;

    [DesignerGenerated()]
    public partial class FormDemo : System.Windows.Forms.Form
    {
        //Form overrides dispose to clean up the component list.
        [System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            try
            {
                if (disposing && components != null)
                {
                    components.Dispose();
                }
            }
            finally
            {
                base.Dispose(disposing);
            }
        }

        //Required by the Windows Form Designer
        private System.ComponentModel.IContainer components;

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        private RichTextBox _TEXT_LOG;

        internal virtual RichTextBox TEXT_LOG
        {
            get
            {
                return _TEXT_LOG;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TEXT_LOG = value;
            }
        }

        private Label _LABEL_DEVICE;

        internal virtual Label LABEL_DEVICE
        {
            get
            {
                return _LABEL_DEVICE;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LABEL_DEVICE = value;
            }
        }

        private ComboBox _CMB_DEVICE_LIST;

        internal virtual ComboBox CMB_DEVICE_LIST
        {
            get
            {
                return _CMB_DEVICE_LIST;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = CMB_DEVICE_LIST_SelectedIndexChanged;
                ComboBox temp = _CMB_DEVICE_LIST;
                if (temp != null)
                {
                    temp.SelectedIndexChanged -= handler;
                }
                _CMB_DEVICE_LIST = value;
                temp = _CMB_DEVICE_LIST;
                if (temp != null)
                {
                    temp.SelectedIndexChanged += handler;
                }
            }
        }

        private Label _LABEL_COMMAND;

        internal virtual Label LABEL_COMMAND
        {
            get
            {
                return _LABEL_COMMAND;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LABEL_COMMAND = value;
            }
        }

        private TextBox _TEXTBOX_COMMAND;

        internal virtual TextBox TEXTBOX_COMMAND
        {
            get
            {
                return _TEXTBOX_COMMAND;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TEXTBOX_COMMAND = value;
            }
        }

        private Button _BTN_SET;

        internal virtual Button BTN_SET
        {
            get
            {
                return _BTN_SET;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_SET_Click;
                Button temp = _BTN_SET;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_SET = value;
                temp = _BTN_SET;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _BTN_SCAN;

        internal virtual Button BTN_SCAN
        {
            get
            {
                return _BTN_SCAN;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_SCAN_Click;
                Button temp = _BTN_SCAN;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_SCAN = value;
                temp = _BTN_SCAN;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private PictureBox _PIC_IMAGE1;

        internal virtual PictureBox PIC_IMAGE1
        {
            get
            {
                return _PIC_IMAGE1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _PIC_IMAGE1 = value;
            }
        }

        private PictureBox _PIC_IMAGE2;

        internal virtual PictureBox PIC_IMAGE2
        {
            get
            {
                return _PIC_IMAGE2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _PIC_IMAGE2 = value;
            }
        }

        private Button _BTN_REFRESH;

        internal virtual Button BTN_REFRESH
        {
            get
            {
                return _BTN_REFRESH;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_REFRESH_Click;
                Button temp = _BTN_REFRESH;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_REFRESH = value;
                temp = _BTN_REFRESH;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _BTN_FILELIST;

        internal virtual Button BTN_FILELIST
        {
            get
            {
                return _BTN_FILELIST;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_FILELIST_Click;
                Button temp = _BTN_FILELIST;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_FILELIST = value;
                temp = _BTN_FILELIST;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _BTN_RMFILE;

        internal virtual Button BTN_RMFILE
        {
            get
            {
                return _BTN_RMFILE;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_RMFILE_Click;
                Button temp = _BTN_RMFILE;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_RMFILE = value;
                temp = _BTN_RMFILE;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private TextBox _TEXT_FILENAME;

        internal virtual TextBox TEXT_FILENAME
        {
            get
            {
                return _TEXT_FILENAME;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _TEXT_FILENAME = value;
            }
        }

        private Button _BTN_ECO;

        internal virtual Button BTN_ECO
        {
            get
            {
                return _BTN_ECO;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_ECO_Click;
                Button temp = _BTN_ECO;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_ECO = value;
                temp = _BTN_ECO;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _BTN_PAPERREADY;

        internal virtual Button BTN_PAPERREADY
        {
            get
            {
                return _BTN_PAPERREADY;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_PAPERREADY_Click;
                Button temp = _BTN_PAPERREADY;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_PAPERREADY = value;
                temp = _BTN_PAPERREADY;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _BTN_CALIBRATE;

        internal virtual Button BTN_CALIBRATE
        {
            get
            {
                return _BTN_CALIBRATE;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_CALIBRATE_Click;
                Button temp = _BTN_CALIBRATE;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_CALIBRATE = value;
                temp = _BTN_CALIBRATE;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private ProgressBar _PROGRESS_BAR;

        internal virtual ProgressBar PROGRESS_BAR
        {
            get
            {
                return _PROGRESS_BAR;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _PROGRESS_BAR = value;
            }
        }

        private Label _LABEL_PROGRESS;

        internal virtual Label LABEL_PROGRESS
        {
            get
            {
                return _LABEL_PROGRESS;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _LABEL_PROGRESS = value;
            }
        }

        private Button _BTN_EJECT_PAPER;

        internal virtual Button BTN_EJECT_PAPER
        {
            get
            {
                return _BTN_EJECT_PAPER;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_EJECT_PAPER_Click;
                Button temp = _BTN_EJECT_PAPER;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_EJECT_PAPER = value;
                temp = _BTN_EJECT_PAPER;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private CheckBox _CHK_EJECT_DIRECT;

        internal virtual CheckBox CHK_EJECT_DIRECT
        {
            get
            {
                return _CHK_EJECT_DIRECT;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _CHK_EJECT_DIRECT = value;
            }
        }

        private Button _BTN_PAPERSTATUS;

        internal virtual Button BTN_PAPERSTATUS
        {
            get
            {
                return _BTN_PAPERSTATUS;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_PAPERSTATUS_Click;
                Button temp = _BTN_PAPERSTATUS;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_PAPERSTATUS = value;
                temp = _BTN_PAPERSTATUS;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _BTN_CAMERACALIBRATE;

        internal virtual Button BTN_CAMERACALIBRATE
        {
            get
            {
                return _BTN_CAMERACALIBRATE;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = BTN_CAMERACALIBRATE_Click;
                Button temp = _BTN_CAMERACALIBRATE;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _BTN_CAMERACALIBRATE = value;
                temp = _BTN_CAMERACALIBRATE;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _cmdEND;

        internal virtual Button cmdEND
        {
            get
            {
                return _cmdEND;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = Button1_Click;
                Button temp = _cmdEND;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _cmdEND = value;
                temp = _cmdEND;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private GroupBox _GroupBox1;

        internal virtual GroupBox GroupBox1
        {
            get
            {
                return _GroupBox1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _GroupBox1 = value;
            }
        }

        private GroupBox _GroupBox2;

        internal virtual GroupBox GroupBox2
        {
            get
            {
                return _GroupBox2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _GroupBox2 = value;
            }
        }

        private TextBox _txtDatabase;

        internal virtual TextBox txtDatabase
        {
            get
            {
                return _txtDatabase;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtDatabase = value;
            }
        }

        private Label _Label2;

        internal virtual Label Label2
        {
            get
            {
                return _Label2;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label2 = value;
            }
        }

        private Label _Label3;

        internal virtual Label Label3
        {
            get
            {
                return _Label3;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label3 = value;
            }
        }

        private TextBox _txtServer;

        internal virtual TextBox txtServer
        {
            get
            {
                return _txtServer;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtServer = value;
            }
        }

        private GroupBox _GroupBox3;

        internal virtual GroupBox GroupBox3
        {
            get
            {
                return _GroupBox3;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _GroupBox3 = value;
            }
        }

        private ContextMenuStrip _ContextMenuStrip1;

        internal virtual ContextMenuStrip ContextMenuStrip1
        {
            get
            {
                return _ContextMenuStrip1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ContextMenuStrip1 = value;
            }
        }

        private ToolStripMenuItem _OpenInterfaceToolStripMenuItem;

        internal virtual ToolStripMenuItem OpenInterfaceToolStripMenuItem
        {
            get
            {
                return _OpenInterfaceToolStripMenuItem;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _OpenInterfaceToolStripMenuItem = value;
            }
        }

        private ToolStripSeparator _ToolStripMenuItem1;

        internal virtual ToolStripSeparator ToolStripMenuItem1
        {
            get
            {
                return _ToolStripMenuItem1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _ToolStripMenuItem1 = value;
            }
        }

        private ToolStripMenuItem _ExitInterfaceToolStripMenuItem;

        internal virtual ToolStripMenuItem ExitInterfaceToolStripMenuItem
        {
            get
            {
                return _ExitInterfaceToolStripMenuItem;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = ExitInterfaceToolStripMenuItem_Click;
                ToolStripMenuItem temp = _ExitInterfaceToolStripMenuItem;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _ExitInterfaceToolStripMenuItem = value;
                temp = _ExitInterfaceToolStripMenuItem;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _cmdVisible;

        internal virtual Button cmdVisible
        {
            get
            {
                return _cmdVisible;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _cmdVisible = value;
            }
        }

        private Label _lblDBConect;

        internal virtual Label lblDBConect
        {
            get
            {
                return _lblDBConect;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblDBConect = value;
            }
        }

        private TextBox _txtRoomNo;

        internal virtual TextBox txtRoomNo
        {
            get
            {
                return _txtRoomNo;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtRoomNo = value;
            }
        }

        private Label _Label1;

        internal virtual Label Label1
        {
            get
            {
                return _Label1;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label1 = value;
            }
        }

        private Label _Label4;

        internal virtual Label Label4
        {
            get
            {
                return _Label4;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label4 = value;
            }
        }

        private TextBox _txtGroupCode;

        internal virtual TextBox txtGroupCode
        {
            get
            {
                return _txtGroupCode;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtGroupCode = value;
            }
        }

        private Label _Label5;

        internal virtual Label Label5
        {
            get
            {
                return _Label5;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _Label5 = value;
            }
        }

        private TextBox _txtResNo;

        internal virtual TextBox txtResNo
        {
            get
            {
                return _txtResNo;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _txtResNo = value;
            }
        }

        private Button _Search_RoomNo;

        internal virtual Button Search_RoomNo
        {
            get
            {
                return _Search_RoomNo;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = Search_RoomNo_Click;
                Button temp = _Search_RoomNo;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _Search_RoomNo = value;
                temp = _Search_RoomNo;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _cmdSearch_ResNo;

        internal virtual Button cmdSearch_ResNo
        {
            get
            {
                return _cmdSearch_ResNo;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = cmdSearch_ResNo_Click;
                Button temp = _cmdSearch_ResNo;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _cmdSearch_ResNo = value;
                temp = _cmdSearch_ResNo;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Button _Search_GroupCode;

        internal virtual Button Search_GroupCode
        {
            get
            {
                return _Search_GroupCode;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = Search_GroupCode_Click;
                Button temp = _Search_GroupCode;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _Search_GroupCode = value;
                temp = _Search_GroupCode;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private GridControl _Grid;

        internal virtual GridControl Grid
        {
            get
            {
                return _Grid;
            }

            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = Grid_CurrentCellChanged;
                EventHandler handler1 = Grid_CurrentColumnChanged;
                EventHandler handler2 = Grid_CurrentRowChanged;
                GridControl temp = _Grid;
                if (temp != null)
                {
                    temp.CurrentCellChanged -= handler;
                    temp.CurrentColumnChanged -= handler1;
                    temp.CurrentRowChanged -= handler2;
                }
                _Grid = value;
                temp = _Grid;
                if (temp != null)
                {
                    temp.CurrentCellChanged += handler;
                    temp.CurrentColumnChanged += handler1;
                    temp.CurrentRowChanged += handler2;
                }
            }
        }

        private GroupByRow _GroupByRow3;

        internal virtual GroupByRow GroupByRow3
        {
            get
            {
                return _GroupByRow3;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _GroupByRow3 = value;
            }
        }

        private Button _cmdAll;

        internal virtual Button cmdAll
        {
            get
            {
                return _cmdAll;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = Button1_Click_1;
                Button temp = _cmdAll;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _cmdAll = value;
                temp = _cmdAll;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        private Label _lblnPos;

        internal virtual Label lblnPos
        {
            get
            {
                return _lblnPos;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                _lblnPos = value;
            }
        }

        private Button _cmdWalkIn;

        internal virtual Button cmdWalkIn
        {
            get
            {
                return _cmdWalkIn;
            }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set
            {
                EventHandler handler = cmdWalkIn_Click;
                Button temp = _cmdWalkIn;
                if (temp != null)
                {
                    temp.Click -= handler;
                }
                _cmdWalkIn = value;
                temp = _cmdWalkIn;
                if (temp != null)
                {
                    temp.Click += handler;
                }
            }
        }

        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            components = new System.ComponentModel.Container();
            var resources = new System.ComponentModel.ComponentResourceManager(typeof(FormDemo));
            TEXT_LOG = new System.Windows.Forms.RichTextBox();
            LABEL_DEVICE = new System.Windows.Forms.Label();
            CMB_DEVICE_LIST = new System.Windows.Forms.ComboBox();
            LABEL_COMMAND = new System.Windows.Forms.Label();
            TEXTBOX_COMMAND = new System.Windows.Forms.TextBox();
            BTN_SET = new System.Windows.Forms.Button();
            BTN_SCAN = new System.Windows.Forms.Button();
            PIC_IMAGE1 = new System.Windows.Forms.PictureBox();
            PIC_IMAGE2 = new System.Windows.Forms.PictureBox();
            BTN_REFRESH = new System.Windows.Forms.Button();
            BTN_FILELIST = new System.Windows.Forms.Button();
            BTN_RMFILE = new System.Windows.Forms.Button();
            TEXT_FILENAME = new System.Windows.Forms.TextBox();
            BTN_ECO = new System.Windows.Forms.Button();
            BTN_PAPERREADY = new System.Windows.Forms.Button();
            BTN_CALIBRATE = new System.Windows.Forms.Button();
            PROGRESS_BAR = new System.Windows.Forms.ProgressBar();
            LABEL_PROGRESS = new System.Windows.Forms.Label();
            BTN_EJECT_PAPER = new System.Windows.Forms.Button();
            CHK_EJECT_DIRECT = new System.Windows.Forms.CheckBox();
            BTN_PAPERSTATUS = new System.Windows.Forms.Button();
            BTN_CAMERACALIBRATE = new System.Windows.Forms.Button();
            cmdEND = new System.Windows.Forms.Button();
            GroupBox1 = new System.Windows.Forms.GroupBox();
            GroupBox2 = new System.Windows.Forms.GroupBox();
            lblDBConect = new System.Windows.Forms.Label();
            txtDatabase = new System.Windows.Forms.TextBox();
            Label2 = new System.Windows.Forms.Label();
            Label3 = new System.Windows.Forms.Label();
            txtServer = new System.Windows.Forms.TextBox();
            GroupBox3 = new System.Windows.Forms.GroupBox();
            Grid = new Xceed.Grid.GridControl();
            GroupByRow3 = new Xceed.Grid.GroupByRow();
            ContextMenuStrip1 = new System.Windows.Forms.ContextMenuStrip(this.components);
            OpenInterfaceToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            ToolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
            ExitInterfaceToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            cmdVisible = new System.Windows.Forms.Button();
            txtRoomNo = new System.Windows.Forms.TextBox();
            Label1 = new System.Windows.Forms.Label();
            Label4 = new System.Windows.Forms.Label();
            txtGroupCode = new System.Windows.Forms.TextBox();
            Label5 = new System.Windows.Forms.Label();
            txtResNo = new System.Windows.Forms.TextBox();
            Search_RoomNo = new System.Windows.Forms.Button();
            cmdSearch_ResNo = new System.Windows.Forms.Button();
            Search_GroupCode = new System.Windows.Forms.Button();
            cmdAll = new System.Windows.Forms.Button();
            lblnPos = new Label();
            cmdWalkIn = new Button();
            ((System.ComponentModel.ISupportInitialize)this.PIC_IMAGE1).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.PIC_IMAGE2).BeginInit();
            this.GroupBox1.SuspendLayout();
            this.GroupBox2.SuspendLayout();
            this.GroupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)this.Grid).BeginInit();
            this.ContextMenuStrip1.SuspendLayout();
            this.SuspendLayout();
            // 
            // TEXT_LOG
            // 
            TEXT_LOG.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(224)))), ((int)(((byte)(224)))), ((int)(((byte)(224)))));
            TEXT_LOG.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            TEXT_LOG.Location = new System.Drawing.Point(599, 12);
            TEXT_LOG.Name = "TEXT_LOG";
            TEXT_LOG.ReadOnly = true;
            TEXT_LOG.Size = new System.Drawing.Size(434, 144);
            TEXT_LOG.TabIndex = 0;
            TEXT_LOG.Text = "";
            // 
            // LABEL_DEVICE
            // 
            LABEL_DEVICE.AutoSize = true;
            LABEL_DEVICE.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            LABEL_DEVICE.ForeColor = System.Drawing.SystemColors.ControlText;
            LABEL_DEVICE.Location = new System.Drawing.Point(8, 45);
            LABEL_DEVICE.Name = "LABEL_DEVICE";
            LABEL_DEVICE.Size = new System.Drawing.Size(56, 15);
            LABEL_DEVICE.TabIndex = 1;
            LABEL_DEVICE.Text = "Device:";
            // 
            // CMB_DEVICE_LIST
            // 
            CMB_DEVICE_LIST.FormattingEnabled = true;
            CMB_DEVICE_LIST.Location = new System.Drawing.Point(70, 39);
            CMB_DEVICE_LIST.Name = "CMB_DEVICE_LIST";
            CMB_DEVICE_LIST.Size = new System.Drawing.Size(88, 21);
            CMB_DEVICE_LIST.TabIndex = 2;
            // 
            // LABEL_COMMAND
            // 
            LABEL_COMMAND.AutoSize = true;
            LABEL_COMMAND.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            LABEL_COMMAND.ForeColor = System.Drawing.SystemColors.ControlText;
            LABEL_COMMAND.Location = new System.Drawing.Point(241, 45);
            LABEL_COMMAND.Name = "LABEL_COMMAND";
            LABEL_COMMAND.Size = new System.Drawing.Size(63, 15);
            LABEL_COMMAND.TabIndex = 3;
            LABEL_COMMAND.Text = "Command:";
            // 
            // TEXTBOX_COMMAND
            // 
            TEXTBOX_COMMAND.Location = new System.Drawing.Point(310, 43);
            TEXTBOX_COMMAND.Name = "TEXTBOX_COMMAND";
            TEXTBOX_COMMAND.Size = new System.Drawing.Size(256, 20);
            TEXTBOX_COMMAND.TabIndex = 4;
            // 
            // BTN_SET
            // 
            BTN_SET.BackColor = System.Drawing.Color.PowderBlue;
            BTN_SET.Font = new System.Drawing.Font("Consolas", 11.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            BTN_SET.Location = new System.Drawing.Point(740, 178);
            BTN_SET.Name = "BTN_SET";
            BTN_SET.Size = new System.Drawing.Size(101, 31);
            BTN_SET.TabIndex = 5;
            BTN_SET.Text = "Start";
            BTN_SET.UseVisualStyleBackColor = false;
            // 
            // BTN_SCAN
            // 
            BTN_SCAN.BackColor = System.Drawing.Color.PowderBlue;
            BTN_SCAN.Font = new System.Drawing.Font("Consolas", 11.25f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            BTN_SCAN.Location = new System.Drawing.Point(786, 178);
            BTN_SCAN.Name = "BTN_SCAN";
            BTN_SCAN.Size = new System.Drawing.Size(83, 31);
            BTN_SCAN.TabIndex = 6;
            BTN_SCAN.Text = "Scan";
            BTN_SCAN.UseVisualStyleBackColor = false;
            BTN_SCAN.Visible = false;
            // 
            // PIC_IMAGE1
            // 
            PIC_IMAGE1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            PIC_IMAGE1.Location = new System.Drawing.Point(733, 215);
            PIC_IMAGE1.Name = "PIC_IMAGE1";
            PIC_IMAGE1.Size = new System.Drawing.Size(303, 159);
            PIC_IMAGE1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            PIC_IMAGE1.TabIndex = 7;
            PIC_IMAGE1.TabStop = false;
            // 
            // PIC_IMAGE2
            // 
            PIC_IMAGE2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            PIC_IMAGE2.Location = new System.Drawing.Point(733, 380);
            PIC_IMAGE2.Name = "PIC_IMAGE2";
            PIC_IMAGE2.Size = new System.Drawing.Size(303, 174);
            PIC_IMAGE2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            PIC_IMAGE2.TabIndex = 8;
            PIC_IMAGE2.TabStop = false;
            // 
            // BTN_REFRESH
            // 
            BTN_REFRESH.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            BTN_REFRESH.ForeColor = System.Drawing.SystemColors.ControlText;
            BTN_REFRESH.Location = new System.Drawing.Point(164, 39);
            BTN_REFRESH.Name = "BTN_REFRESH";
            BTN_REFRESH.Size = new System.Drawing.Size(71, 25);
            BTN_REFRESH.TabIndex = 9;
            BTN_REFRESH.Text = "Refresh";
            BTN_REFRESH.UseVisualStyleBackColor = true;
            // 
            // BTN_FILELIST
            // 
            BTN_FILELIST.Location = new System.Drawing.Point(16, 14);
            BTN_FILELIST.Name = "BTN_FILELIST";
            BTN_FILELIST.Size = new System.Drawing.Size(75, 25);
            BTN_FILELIST.TabIndex = 10;
            BTN_FILELIST.Text = "FileList";
            BTN_FILELIST.UseVisualStyleBackColor = true;
            // 
            // BTN_RMFILE
            // 
            BTN_RMFILE.Location = new System.Drawing.Point(108, 14);
            BTN_RMFILE.Name = "BTN_RMFILE";
            BTN_RMFILE.Size = new System.Drawing.Size(75, 25);
            BTN_RMFILE.TabIndex = 11;
            BTN_RMFILE.Text = "RemoveFile";
            BTN_RMFILE.UseVisualStyleBackColor = true;
            // 
            // TEXT_FILENAME
            // 
            TEXT_FILENAME.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            TEXT_FILENAME.Location = new System.Drawing.Point(185, 45);
            TEXT_FILENAME.Name = "TEXT_FILENAME";
            TEXT_FILENAME.Size = new System.Drawing.Size(168, 23);
            TEXT_FILENAME.TabIndex = 12;
            TEXT_FILENAME.Text = "*.jpg";
            // 
            // BTN_ECO
            // 
            BTN_ECO.Location = new System.Drawing.Point(16, 45);
            BTN_ECO.Name = "BTN_ECO";
            BTN_ECO.Size = new System.Drawing.Size(75, 25);
            BTN_ECO.TabIndex = 13;
            BTN_ECO.Text = "ECO";
            BTN_ECO.UseVisualStyleBackColor = true;
            // 
            // BTN_PAPERREADY
            // 
            BTN_PAPERREADY.Location = new System.Drawing.Point(108, 45);
            BTN_PAPERREADY.Name = "BTN_PAPERREADY";
            BTN_PAPERREADY.Size = new System.Drawing.Size(75, 25);
            BTN_PAPERREADY.TabIndex = 14;
            BTN_PAPERREADY.Text = "PaperReady";
            BTN_PAPERREADY.UseVisualStyleBackColor = true;
            // 
            // BTN_CALIBRATE
            // 
            BTN_CALIBRATE.Location = new System.Drawing.Point(117, 14);
            BTN_CALIBRATE.Name = "BTN_CALIBRATE";
            BTN_CALIBRATE.Size = new System.Drawing.Size(75, 25);
            BTN_CALIBRATE.TabIndex = 15;
            BTN_CALIBRATE.Text = "Calibrate";
            BTN_CALIBRATE.UseVisualStyleBackColor = true;
            // 
            // PROGRESS_BAR
            // 
            PROGRESS_BAR.Location = new System.Drawing.Point(16, 99);
            PROGRESS_BAR.Name = "PROGRESS_BAR";
            PROGRESS_BAR.Size = new System.Drawing.Size(312, 11);
            PROGRESS_BAR.TabIndex = 16;
            // 
            // LABEL_PROGRESS
            // 
            LABEL_PROGRESS.AutoSize = true;
            LABEL_PROGRESS.Location = new System.Drawing.Point(334, 99);
            LABEL_PROGRESS.Name = "LABEL_PROGRESS";
            LABEL_PROGRESS.Size = new System.Drawing.Size(21, 13);
            LABEL_PROGRESS.TabIndex = 17;
            LABEL_PROGRESS.Text = "0%";
            // 
            // BTN_EJECT_PAPER
            // 
            BTN_EJECT_PAPER.Location = new System.Drawing.Point(185, 74);
            BTN_EJECT_PAPER.Name = "BTN_EJECT_PAPER";
            BTN_EJECT_PAPER.Size = new System.Drawing.Size(75, 25);
            BTN_EJECT_PAPER.TabIndex = 18;
            BTN_EJECT_PAPER.Text = "EjectPaper";
            BTN_EJECT_PAPER.UseVisualStyleBackColor = true;
            // 
            // CHK_EJECT_DIRECT
            // 
            CHK_EJECT_DIRECT.AutoSize = true;
            CHK_EJECT_DIRECT.Location = new System.Drawing.Point(266, 79);
            CHK_EJECT_DIRECT.Name = "CHK_EJECT_DIRECT";
            CHK_EJECT_DIRECT.Size = new System.Drawing.Size(51, 17);
            CHK_EJECT_DIRECT.TabIndex = 19;
            CHK_EJECT_DIRECT.Text = "Back";
            CHK_EJECT_DIRECT.UseVisualStyleBackColor = true;
            // 
            // BTN_PAPERSTATUS
            // 
            BTN_PAPERSTATUS.Location = new System.Drawing.Point(16, 77);
            BTN_PAPERSTATUS.Name = "BTN_PAPERSTATUS";
            BTN_PAPERSTATUS.Size = new System.Drawing.Size(75, 25);
            BTN_PAPERSTATUS.TabIndex = 14;
            BTN_PAPERSTATUS.Text = "PaperStatus";
            BTN_PAPERSTATUS.UseVisualStyleBackColor = true;
            // 
            // BTN_CAMERACALIBRATE
            // 
            BTN_CAMERACALIBRATE.Location = new System.Drawing.Point(198, 14);
            BTN_CAMERACALIBRATE.Name = "BTN_CAMERACALIBRATE";
            BTN_CAMERACALIBRATE.Size = new System.Drawing.Size(98, 25);
            BTN_CAMERACALIBRATE.TabIndex = 20;
            BTN_CAMERACALIBRATE.Text = "CameraCalibrate";
            BTN_CAMERACALIBRATE.UseVisualStyleBackColor = true;
            // 
            // cmdEND
            // 
            cmdEND.Font = new System.Drawing.Font("Consolas", 11.25f);
            cmdEND.Location = new System.Drawing.Point(957, 176);
            cmdEND.Name = "cmdEND";
            cmdEND.Size = new System.Drawing.Size(74, 29);
            cmdEND.TabIndex = 21;
            cmdEND.Text = "END";
            cmdEND.UseVisualStyleBackColor = true;
            // 
            // GroupBox1
            // 
            GroupBox1.Controls.Add(BTN_CALIBRATE);
            GroupBox1.Controls.Add(BTN_CAMERACALIBRATE);
            GroupBox1.Controls.Add(LABEL_PROGRESS);
            GroupBox1.Controls.Add(CHK_EJECT_DIRECT);
            GroupBox1.Controls.Add(PROGRESS_BAR);
            GroupBox1.Controls.Add(TEXT_FILENAME);
            GroupBox1.Controls.Add(BTN_PAPERSTATUS);
            GroupBox1.Controls.Add(BTN_EJECT_PAPER);
            GroupBox1.Controls.Add(BTN_PAPERREADY);
            GroupBox1.Controls.Add(BTN_FILELIST);
            GroupBox1.Controls.Add(BTN_ECO);
            GroupBox1.Controls.Add(BTN_RMFILE);
            GroupBox1.Location = new System.Drawing.Point(482, 517);
            GroupBox1.Name = "GroupBox1";
            GroupBox1.Size = new System.Drawing.Size(359, 116);
            GroupBox1.TabIndex = 22;
            GroupBox1.TabStop = false;
            GroupBox1.Text = "GroupBox1";
            GroupBox1.Visible = false;
            // 
            // GroupBox2
            // 
            GroupBox2.Controls.Add(lblDBConect);
            GroupBox2.Controls.Add(txtDatabase);
            GroupBox2.Controls.Add(Label2);
            GroupBox2.Controls.Add(Label3);
            GroupBox2.Controls.Add(txtServer);
            GroupBox2.Controls.Add(LABEL_DEVICE);
            GroupBox2.Controls.Add(CMB_DEVICE_LIST);
            GroupBox2.Controls.Add(BTN_REFRESH);
            GroupBox2.Controls.Add(LABEL_COMMAND);
            GroupBox2.Controls.Add(TEXTBOX_COMMAND);
            GroupBox2.ForeColor = System.Drawing.Color.Blue;
            GroupBox2.Location = new System.Drawing.Point(12, 12);
            GroupBox2.Name = "GroupBox2";
            GroupBox2.Size = new System.Drawing.Size(572, 80);
            GroupBox2.TabIndex = 23;
            GroupBox2.TabStop = false;
            GroupBox2.Text = "Server Infomation ";
            // 
            // lblDBConect
            // 
            lblDBConect.AutoSize = true;
            lblDBConect.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            lblDBConect.ForeColor = System.Drawing.Color.Blue;
            lblDBConect.Location = new System.Drawing.Point(483, 15);
            lblDBConect.Name = "lblDBConect";
            lblDBConect.Size = new System.Drawing.Size(14, 15);
            lblDBConect.TabIndex = 35;
            lblDBConect.Text = "#";
            // 
            // txtDatabase
            // 
            txtDatabase.Location = new System.Drawing.Point(310, 13);
            txtDatabase.Name = "txtDatabase";
            txtDatabase.Size = new System.Drawing.Size(167, 20);
            txtDatabase.TabIndex = 34;
            // 
            // Label2
            // 
            Label2.AutoSize = true;
            Label2.ForeColor = System.Drawing.SystemColors.ControlText;
            Label2.Location = new System.Drawing.Point(241, 16);
            Label2.Name = "Label2";
            Label2.Size = new System.Drawing.Size(53, 13);
            Label2.TabIndex = 33;
            Label2.Text = "Database";
            // 
            // Label3
            // 
            Label3.AutoSize = true;
            Label3.ForeColor = System.Drawing.SystemColors.ControlText;
            Label3.Location = new System.Drawing.Point(6, 16);
            Label3.Name = "Label3";
            Label3.Size = new System.Drawing.Size(69, 13);
            Label3.TabIndex = 32;
            Label3.Text = "Server Name";
            // 
            // txtServer
            // 
            txtServer.Location = new System.Drawing.Point(81, 13);
            txtServer.Name = "txtServer";
            txtServer.Size = new System.Drawing.Size(154, 20);
            txtServer.TabIndex = 31;
            // 
            // GroupBox3
            // 
            GroupBox3.Controls.Add(Grid);
            GroupBox3.ForeColor = System.Drawing.Color.Blue;
            GroupBox3.Location = new System.Drawing.Point(12, 215);
            GroupBox3.Name = "GroupBox3";
            GroupBox3.Size = new System.Drawing.Size(712, 339);
            GroupBox3.TabIndex = 24;
            GroupBox3.TabStop = false;
            GroupBox3.Text = "List Of InHouse Guest";
            // 
            // Grid
            // 
            Grid.Dock = DockStyle.Fill;
            Grid.FixedHeaderRows.Add(GroupByRow3);
            Grid.Location = new Point(3, 16);
            Grid.Name = "Grid";
            Grid.Size = new Size(706, 320);
            Grid.TabIndex = 115;
            Grid.UIStyle = Xceed.UI.UIStyle.System;
            // 
            // ContextMenuStrip1
            // 
            this.ContextMenuStrip1.ImageScalingSize = new System.Drawing.Size(20, 20);
            this.ContextMenuStrip1.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.OpenInterfaceToolStripMenuItem,
            this.ToolStripMenuItem1,
            this.ExitInterfaceToolStripMenuItem});
            this.ContextMenuStrip1.Name = "ContextMenuStrip1";
            this.ContextMenuStrip1.Size = new System.Drawing.Size(153, 54);
            // 
            // OpenInterfaceToolStripMenuItem
            // 
            this.OpenInterfaceToolStripMenuItem.Name = "OpenInterfaceToolStripMenuItem";
            this.OpenInterfaceToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.OpenInterfaceToolStripMenuItem.Text = "Open Interface";
            // 
            // ToolStripMenuItem1
            // 
            this.ToolStripMenuItem1.Name = "ToolStripMenuItem1";
            this.ToolStripMenuItem1.Size = new System.Drawing.Size(149, 6);
            // 
            // ExitInterfaceToolStripMenuItem
            // 
            this.ExitInterfaceToolStripMenuItem.Name = "ExitInterfaceToolStripMenuItem";
            this.ExitInterfaceToolStripMenuItem.Size = new System.Drawing.Size(152, 22);
            this.ExitInterfaceToolStripMenuItem.Text = "Exit Interface";
            // 
            // cmdVisible
            // 
            cmdVisible.Font = new System.Drawing.Font("Consolas", 11.25f);
            cmdVisible.Location = new System.Drawing.Point(876, 177);
            cmdVisible.Margin = new System.Windows.Forms.Padding(4);
            cmdVisible.Name = "cmdVisible";
            cmdVisible.Size = new System.Drawing.Size(74, 29);
            cmdVisible.TabIndex = 25;
            cmdVisible.Text = "Visible";
            cmdVisible.UseVisualStyleBackColor = true;
            cmdVisible.Visible = false;
            // 
            // txtRoomNo
            // 
            txtRoomNo.Location = new System.Drawing.Point(88, 101);
            txtRoomNo.Name = "txtRoomNo";
            txtRoomNo.Size = new System.Drawing.Size(113, 20);
            txtRoomNo.TabIndex = 32;
            // 
            // Label1
            // 
            Label1.AutoSize = true;
            Label1.Location = new System.Drawing.Point(12, 104);
            Label1.Name = "Label1";
            Label1.Size = new System.Drawing.Size(52, 13);
            Label1.TabIndex = 33;
            Label1.Text = "Room No";
            // 
            // Label4
            // 
            Label4.AutoSize = true;
            Label4.Location = new System.Drawing.Point(18, 160);
            Label4.Name = "Label4";
            Label4.Size = new System.Drawing.Size(64, 13);
            Label4.TabIndex = 35;
            Label4.Text = "Group Code";
            // 
            // txtGroupCode
            // 
            txtGroupCode.Location = new System.Drawing.Point(88, 157);
            txtGroupCode.Name = "txtGroupCode";
            txtGroupCode.Size = new System.Drawing.Size(234, 20);
            txtGroupCode.TabIndex = 34;
            // 
            // Label5
            // 
            Label5.AutoSize = true;
            Label5.Location = new System.Drawing.Point(12, 134);
            Label5.Name = "Label5";
            Label5.Size = new System.Drawing.Size(43, 13);
            Label5.TabIndex = 37;
            Label5.Text = "Res No";
            // 
            // txtResNo
            // 
            txtResNo.Location = new System.Drawing.Point(88, 131);
            txtResNo.Name = "txtResNo";
            txtResNo.Size = new System.Drawing.Size(113, 20);
            txtResNo.TabIndex = 36;
            // 
            // Search_RoomNo
            // 
            Search_RoomNo.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            Search_RoomNo.Location = new System.Drawing.Point(207, 98);
            Search_RoomNo.Name = "Search_RoomNo";
            Search_RoomNo.Size = new System.Drawing.Size(71, 25);
            Search_RoomNo.TabIndex = 38;
            Search_RoomNo.Text = "Search";
            Search_RoomNo.UseVisualStyleBackColor = true;
            // 
            // cmdSearch_ResNo
            // 
            cmdSearch_ResNo.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            cmdSearch_ResNo.Location = new System.Drawing.Point(207, 131);
            cmdSearch_ResNo.Name = "cmdSearch_ResNo";
            cmdSearch_ResNo.Size = new System.Drawing.Size(75, 25);
            cmdSearch_ResNo.TabIndex = 39;
            cmdSearch_ResNo.Text = "Search";
            cmdSearch_ResNo.UseVisualStyleBackColor = true;
            // 
            // Search_GroupCode
            // 
            Search_GroupCode.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            Search_GroupCode.Location = new System.Drawing.Point(328, 154);
            Search_GroupCode.Name = "Search_GroupCode";
            Search_GroupCode.Size = new System.Drawing.Size(96, 25);
            Search_GroupCode.TabIndex = 40;
            Search_GroupCode.Text = "Search";
            Search_GroupCode.UseVisualStyleBackColor = true;
            // 
            // cmdAll
            // 
            cmdAll.Font = new System.Drawing.Font("Consolas", 9.75f, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            cmdAll.Location = new System.Drawing.Point(432, 154);
            cmdAll.Name = "cmdAll";
            cmdAll.Size = new System.Drawing.Size(152, 25);
            cmdAll.TabIndex = 41;
            cmdAll.Text = "Show All InHouse";
            cmdAll.UseVisualStyleBackColor = true;
            // 
            // lblnPos
            // 
            lblnPos.AutoSize = true;
            lblnPos.Font = new Font("Consolas", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 0);
            lblnPos.ForeColor = Color.Blue;
            lblnPos.Location = new Point(302, 131);
            lblnPos.Name = "lblnPos";
            lblnPos.Size = new Size(14, 15);
            lblnPos.TabIndex = 42;
            lblnPos.Text = "#";
            // 
            // cmdWalkIn
            // 
            cmdWalkIn.Font = new Font("Consolas", 9.75f, FontStyle.Regular, GraphicsUnit.Point, 0);
            cmdWalkIn.Location = new Point(295, 98);
            cmdWalkIn.Name = "cmdWalkIn";
            cmdWalkIn.Size = new Size(71, 25);
            cmdWalkIn.TabIndex = 43;
            cmdWalkIn.Text = "Walk-In";
            cmdWalkIn.UseVisualStyleBackColor = true;
            // 
            // FormDemo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6f, 13f);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(1051, 563);
            Controls.Add(cmdWalkIn);
            Controls.Add(lblnPos);
            Controls.Add(cmdSearch_ResNo);
            Controls.Add(Search_RoomNo);
            Controls.Add(Label5);
            Controls.Add(txtResNo);
            Controls.Add(Label4);
            Controls.Add(txtGroupCode);
            Controls.Add(Label1);
            Controls.Add(txtRoomNo);
            Controls.Add(cmdVisible);
            Controls.Add(GroupBox3);
            Controls.Add(GroupBox2);
            Controls.Add(cmdEND);
            Controls.Add(PIC_IMAGE2);
            Controls.Add(PIC_IMAGE1);
            Controls.Add(BTN_SET);
            Controls.Add(TEXT_LOG);
            Controls.Add(GroupBox1);
            Controls.Add(BTN_SCAN);
            Controls.Add(cmdAll);
            Controls.Add(Search_GroupCode);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            Icon = (System.Drawing.Icon)resources.GetObject("$this.Icon");
            MaximizeBox = false;
            MinimizeBox = false;
            Name = "FormDemo";
            StartPosition = FormStartPosition.CenterScreen;
            Text = "TelviBex - Plustek Scan passport";          
            ((System.ComponentModel.ISupportInitialize)this.PIC_IMAGE1).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.PIC_IMAGE2).EndInit();
            this.GroupBox1.ResumeLayout(false);
            this.GroupBox1.PerformLayout();
            this.GroupBox2.ResumeLayout(false);
            this.GroupBox2.PerformLayout();
            this.GroupBox3.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)this.Grid).EndInit();
            this.ContextMenuStrip1.ResumeLayout(false);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
