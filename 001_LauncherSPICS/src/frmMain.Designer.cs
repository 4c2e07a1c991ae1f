namespace Launcher_SPICS
{
    [global::Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
    partial class frmMain : global::System.Windows.Forms.Form
    {

        //Form は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
        [global::System.Diagnostics.DebuggerNonUserCode()]
        protected override void Dispose(bool disposing)
        {
            if (disposing && components is not null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private global::System.ComponentModel.IContainer components;

        //以下のプロシージャは Windows Form デザイナーで必要です。
        //Windows Form デザイナーを使用して修正して下さい。
        //コード エディタは使用しないでください。
        [global::System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            this.components = new global::System.ComponentModel.Container();
            var resources = new global::System.ComponentModel.ComponentResourceManager(typeof(frmMain));
            this.ToolTip1 = new global::System.Windows.Forms.ToolTip(this.components);
            this.Timer1 = new global::System.Windows.Forms.Timer(this.components);
            this.btnExit = new global::System.Windows.Forms.Button();
            this.btnSetupDB = new global::System.Windows.Forms.Button();
            this.btnInstPG = new global::System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // Timer1
            // 
            this.Timer1.Enabled = true;
            this.Timer1.Interval = 1000;
            // 
            // btnExit
            // 
            this.btnExit.BackColor = global::System.Drawing.SystemColors.Control;
            this.btnExit.Cursor = global::System.Windows.Forms.Cursors.Default;
            this.btnExit.FlatStyle = global::System.Windows.Forms.FlatStyle.System;
            this.btnExit.Font = new global::System.Drawing.Font("MS UI Gothic", 9.75f, global::System.Drawing.FontStyle.Bold, global::System.Drawing.GraphicsUnit.Point, 128);
            this.btnExit.ForeColor = global::System.Drawing.SystemColors.ControlText;
            this.btnExit.Location = new global::System.Drawing.Point(156, 180);
            this.btnExit.Name = "btnExit";
            this.btnExit.RightToLeft = global::System.Windows.Forms.RightToLeft.No;
            this.btnExit.Size = new global::System.Drawing.Size(127, 47);
            this.btnExit.TabIndex = 2;
            this.btnExit.Text = "Exit";
            this.btnExit.UseVisualStyleBackColor = true;
            // 
            // btnSetupDB
            // 
            this.btnSetupDB.BackColor = global::System.Drawing.SystemColors.Control;
            this.btnSetupDB.Cursor = global::System.Windows.Forms.Cursors.Default;
            this.btnSetupDB.FlatStyle = global::System.Windows.Forms.FlatStyle.System;
            this.btnSetupDB.Font = new global::System.Drawing.Font("MS UI Gothic", 12f, global::System.Drawing.FontStyle.Bold, global::System.Drawing.GraphicsUnit.Point, 128);
            this.btnSetupDB.ForeColor = global::System.Drawing.SystemColors.ControlText;
            this.btnSetupDB.Location = new global::System.Drawing.Point(22, 102);
            this.btnSetupDB.Name = "btnSetupDB";
            this.btnSetupDB.RightToLeft = global::System.Windows.Forms.RightToLeft.No;
            this.btnSetupDB.Size = new global::System.Drawing.Size(261, 59);
            this.btnSetupDB.TabIndex = 1;
            this.btnSetupDB.Text = "Setup Environment && Database";
            this.btnSetupDB.UseVisualStyleBackColor = true;
            // 
            // btnInstPG
            // 
            this.btnInstPG.BackColor = global::System.Drawing.SystemColors.Control;
            this.btnInstPG.Cursor = global::System.Windows.Forms.Cursors.Default;
            this.btnInstPG.FlatStyle = global::System.Windows.Forms.FlatStyle.System;
            this.btnInstPG.Font = new global::System.Drawing.Font("MS UI Gothic", 12f, global::System.Drawing.FontStyle.Bold, global::System.Drawing.GraphicsUnit.Point, 128);
            this.btnInstPG.ForeColor = global::System.Drawing.SystemColors.ControlText;
            this.btnInstPG.Location = new global::System.Drawing.Point(22, 32);
            this.btnInstPG.Name = "btnInstPG";
            this.btnInstPG.RightToLeft = global::System.Windows.Forms.RightToLeft.No;
            this.btnInstPG.Size = new global::System.Drawing.Size(261, 59);
            this.btnInstPG.TabIndex = 0;
            this.btnInstPG.Text = "Install Program";
            this.btnInstPG.UseVisualStyleBackColor = true;
            // 
            // frmMain
            // 
            this.AutoScaleDimensions = new global::System.Drawing.SizeF(7f, 15f);
            this.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = global::System.Drawing.SystemColors.Control;
            this.ClientSize = new global::System.Drawing.Size(307, 243);
            this.Controls.Add(this.btnExit);
            this.Controls.Add(this.btnSetupDB);
            this.Controls.Add(this.btnInstPG);
            this.Cursor = global::System.Windows.Forms.Cursors.Default;
            this.Font = new global::System.Drawing.Font("Arial", 9f, global::System.Drawing.FontStyle.Regular, global::System.Drawing.GraphicsUnit.Point, 0);
            this.FormBorderStyle = global::System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.Icon = ((global::System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Location = new global::System.Drawing.Point(3, 29);
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmMain";
            this.RightToLeft = global::System.Windows.Forms.RightToLeft.No;
            this.StartPosition = global::System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "SPICS Setup Launcher";
            this.ResumeLayout(false);
        }

        public global::System.Windows.Forms.ToolTip ToolTip1;
        private global::System.Windows.Forms.Timer _Timer1;

        public virtual global::System.Windows.Forms.Timer Timer1
        {
            get
            {
                return _Timer1;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                global::System.EventHandler value_Tick = Timer1_Tick;
                if (_Timer1 is not null)
                    _Timer1.Tick -= value_Tick;
                _Timer1 = value;
                if (_Timer1 is not null)
                    _Timer1.Tick += value_Tick;
            }
        }

        private global::System.Windows.Forms.Button _btnExit;

        public virtual global::System.Windows.Forms.Button btnExit
        {
            get
            {
                return _btnExit;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                global::System.EventHandler value_Click = Command3_Click;
                if (_btnExit is not null)
                    _btnExit.Click -= value_Click;
                _btnExit = value;
                if (_btnExit is not null)
                    _btnExit.Click += value_Click;
            }
        }

        private global::System.Windows.Forms.Button _btnSetupDB;

        public virtual global::System.Windows.Forms.Button btnSetupDB
        {
            get
            {
                return _btnSetupDB;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                global::System.EventHandler value_Click = Command2_Click;
                if (_btnSetupDB is not null)
                    _btnSetupDB.Click -= value_Click;
                _btnSetupDB = value;
                if (_btnSetupDB is not null)
                    _btnSetupDB.Click += value_Click;
            }
        }

        private global::System.Windows.Forms.Button _btnInstPG;

        public virtual global::System.Windows.Forms.Button btnInstPG
        {
            get
            {
                return _btnInstPG;
            }

            [global::System.Runtime.CompilerServices.MethodImpl(global::System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set
            {
                global::System.EventHandler value_Click = Command1_Click;
                if (_btnInstPG is not null)
                    _btnInstPG.Click -= value_Click;
                _btnInstPG = value;
                if (_btnInstPG is not null)
                    _btnInstPG.Click += value_Click;
            }
        }
    }
}
