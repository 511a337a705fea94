/*
 * A window whose button opens an OLE DB connection, runs a select over the authors table with key
 * information requested, and fills four side-by-side text boxes with the first four result
 * columns. The reader's schema table supplies each column's heading name and, at index 5, its type
 * name. That type name decides whether a value is read as a string or a boolean. Button1_Click is
 * reached only because the Button1 property setter attaches it when InitializeComponent assigns
 * the button. Output is only ever appended, so each click adds another block under the last.
 */
namespace CreateDataReader {
    using System;
    using System.Data;
    using System.Data.OleDb;
    using System.Windows.Forms;

    public class Form1: Form
    {
        /// <summary>
        /// Each backing field is tied to its property by AccessedThroughProperty, and code goes
        /// through the properties, which for Button1 keeps the event hookup in one place.
        /// </summary>
        [System.Runtime.CompilerServices.AccessedThroughProperty("TextBox3")] private TextBox _TextBox3;
        [System.Runtime.CompilerServices.AccessedThroughProperty("Label1")] private Label _Label1;
        [System.Runtime.CompilerServices.AccessedThroughProperty("TextBox2")] private TextBox _TextBox2;
        [System.Runtime.CompilerServices.AccessedThroughProperty("Button1")] private Button _Button1;
        [System.Runtime.CompilerServices.AccessedThroughProperty("TextBox4")] private TextBox _TextBox4;
        [System.Runtime.CompilerServices.AccessedThroughProperty("TextBox1")] private TextBox _TextBox1;
        private System.ComponentModel.IContainer components;

        /// <summary>
        /// Windows Forms needs a single-threaded apartment on the UI thread; Application.Run shows
        /// the form and returns when it closes.
        /// </summary>
        [STAThread]
        public static void Main()
        {
            Application.Run(new Form1());
        }
        public Form1() : base()
        {
            //This call is required by the Windows Form Designer.
            InitializeComponent();
        }
        
        //Form overrides dispose to clean up the component list.
        protected override void Dispose(bool disposing)
        {
            // Child components are released only on an explicit Dispose, not from a finalizer, and
            // the base cleanup runs in both cases.
            if (disposing)
            {
                if (!(components == null))
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        internal virtual Label Label1 {
            get {
                return _Label1;
            }
            // Synchronized makes the setter lock on the form instance, so concurrent assignments
            // cannot interleave.
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                _Label1 = value;
            }
        }
        internal virtual Button Button1 {
            get {
                return _Button1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                // Detaching from the old button before the swap stops it from still firing
                // Button1_Click, and attaching to the new one keeps exactly one handler; assigning
                // null only detaches.
                if (_Button1 != null)
                {
                    _Button1.Click -= Button1_Click;
                }
                _Button1 = value;
                if (_Button1 != null)
                {
                    _Button1.Click += Button1_Click;
                }
            }
        }

        internal virtual TextBox TextBox1 {
            get {
                return _TextBox1;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                _TextBox1 = value;
            }
        }

        internal virtual TextBox TextBox2 {
            get {
                return _TextBox2;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                _TextBox2 = value;
            }
        }

        internal virtual TextBox TextBox3 {
            get {
                return _TextBox3;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                _TextBox3 = value;
            }
        }

        internal virtual TextBox TextBox4 {
            get {
                return _TextBox4;
            }
            [System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
            set {
                _TextBox4 = value;
            }
        }

        //NOTE: The following procedure is required by the Windows Form Designer
        //It can be modified using the Windows Form Designer.  
        //Do not modify it using the code editor.
        [System.Diagnostics.DebuggerStepThrough()]
        private void InitializeComponent()
        {
            Label1 = new Label();
            Button1 = new Button();
            TextBox1 = new TextBox();
            TextBox2 = new TextBox();
            TextBox3 = new TextBox();
            TextBox4 = new TextBox();
            this.SuspendLayout();
            //
            //Label1
            //
            this.Label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 24, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label1.Location = new System.Drawing.Point(0, 0);
            this.Label1.Name = "Label1";
            this.Label1.Size = new System.Drawing.Size(472, 48);
            this.Label1.TabIndex = 0;
            this.Label1.Text = "Creating Data Readers in Code";
            //
            //Button1
            //
            this.Button1.Location = new System.Drawing.Point(192, 232);
            this.Button1.Name = "Button1";
            this.Button1.TabIndex = 1;
            this.Button1.Text = "Get data";
            //
            //TextBox1
            //
            this.TextBox1.Location = new System.Drawing.Point(16, 64);
            this.TextBox1.Multiline = true;
            this.TextBox1.Name = "TextBox1";
            this.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.TextBox1.Size = new System.Drawing.Size(100, 152);
            this.TextBox1.TabIndex = 2;
            this.TextBox1.Text = "";
            //
            //TextBox2
            //
            this.TextBox2.Location = new System.Drawing.Point(128, 64);
            this.TextBox2.Multiline = true;
            this.TextBox2.Name = "TextBox2";
            this.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.TextBox2.Size = new System.Drawing.Size(100, 152);
            this.TextBox2.TabIndex = 3;
            this.TextBox2.Text = "";
            //
            //TextBox3
            //
            this.TextBox3.Location = new System.Drawing.Point(240, 64);
            this.TextBox3.Multiline = true;
            this.TextBox3.Name = "TextBox3";
            this.TextBox3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.TextBox3.Size = new System.Drawing.Size(100, 152);
            this.TextBox3.TabIndex = 4;
            this.TextBox3.Text = "";
            //
            //TextBox4
            //
            this.TextBox4.Location = new System.Drawing.Point(360, 64);
            this.TextBox4.Multiline = true;
            this.TextBox4.Name = "TextBox4";
            this.TextBox4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.TextBox4.Size = new System.Drawing.Size(100, 152);
            this.TextBox4.TabIndex = 5;
            this.TextBox4.Text = "";
            //
            //Form1
            //
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(480, 261);
            this.Controls.Add(this.TextBox4);
            this.Controls.Add(this.TextBox3);
            this.Controls.Add(this.TextBox2);
            this.Controls.Add(this.TextBox1);
            this.Controls.Add(this.Button1);
            this.Controls.Add(this.Label1);
            this.Name = "Form1";
            this.Text = "Form1";
            this.ResumeLayout(false);
        }
        
        private void Button1_Click(object sender, System.EventArgs e)
        {
            OleDbCommand objCmdSelect;
            OleDbConnection objConnection;
            string strConnect;
            
            strConnect = "Provider=SQLOLEDB;Data Source=;User ID=sa;Initial Catalog=pubs;";
            objConnection = new OleDbConnection(strConnect);
            objCmdSelect = new OleDbCommand("select * from authors", objConnection);
            // Opening here means an unreachable server or failed login throws out of the handler
            // before any text box changes.
            objConnection.Open();
            OleDbDataReader rstAuthors;
            DataTable rstSchema;
            // KeyInfo asks the provider for column and key metadata along with the rows;
            // GetSchemaTable returns it as one row per result column.
            rstAuthors = objCmdSelect.ExecuteReader(CommandBehavior.KeyInfo);
            rstSchema = rstAuthors.GetSchemaTable(); //Schema of rstAuthors
            // Column 0 of each schema row is the column name, so the four boxes get the names of
            // result columns 0 to 3 as headings; fewer than four result columns would make Rows[3]
            // throw.
            TextBox1.Text = TextBox1.Text + rstSchema.Rows[0][0] + "\r\n";
            TextBox2.Text = TextBox2.Text + rstSchema.Rows[1][0] + "\r\n";
            TextBox3.Text = TextBox3.Text + rstSchema.Rows[2][0] + "\r\n";
            TextBox4.Text = TextBox4.Text + rstSchema.Rows[3][0] + "\r\n";
            TextBox1.Text = TextBox1.Text + "--------------" + "\r\n";
            TextBox2.Text = TextBox2.Text + "--------------" + "\r\n";
            TextBox3.Text = TextBox3.Text + "--------------" + "\r\n";
            TextBox4.Text = TextBox4.Text + "--------------" + "\r\n";
            // Shows index 5 of the ninth schema row, the same entry the loop compares with type
            // names, so this displays the ninth column's type; the query must return at least nine
            // columns.
            Microsoft.VisualBasic.Interaction.MsgBox(rstSchema.Rows[8][5].ToString());
            // Read advances one record per pass and returns false after the last, so each record
            // adds one line to every box.
            while (rstAuthors.Read()) {
                // Appending "" turns the type entry into its string form; for example, a column
                // reporting System.String is read with GetString(0). A column of any other type
                // writes nothing for that box, and a null value in a string column makes GetString
                // throw.
                if (rstSchema.Rows[0][5] + "" == "System.String"){
                    TextBox1.Text = TextBox1.Text + rstAuthors.GetString(0) + "\t";
                }
                if (rstSchema.Rows[0][5] + "" == "System.Boolean"){
                    TextBox1.Text = TextBox1.Text + rstAuthors.GetBoolean(0).ToString() + "\t";
                }
                if (rstSchema.Rows[1][5] + "" == "System.String"){
                    TextBox2.Text = TextBox2.Text + rstAuthors.GetString(1) + "\t";
                }
                if (rstSchema.Rows[1][5] + "" == "System.Boolean"){
                    TextBox2.Text = TextBox2.Text + rstAuthors.GetBoolean(1).ToString() + "\t";
                }
                if (rstSchema.Rows[2][5] + "" == "System.String"){
                    TextBox3.Text = TextBox3.Text + rstAuthors.GetString(2) + "\t";
                }
                if (rstSchema.Rows[2][5] + "" == "System.Boolean"){
                    TextBox3.Text = TextBox3.Text + rstAuthors.GetBoolean(2).ToString() + "\t";
                }
                if (rstSchema.Rows[3][5] + "" == "System.String"){
                    TextBox4.Text = TextBox4.Text + rstAuthors.GetString(3) + "\t";
                }
                if (rstSchema.Rows[3][5] + "" == "System.Boolean"){
                    TextBox4.Text = TextBox4.Text + rstAuthors.GetBoolean(3).ToString() + "\t";
                }
                // The line break is added even when no value was written, keeping the four boxes'
                // lines aligned record by record.
                TextBox1.Text = TextBox1.Text + "\r\n";
                TextBox2.Text = TextBox2.Text + "\r\n";
                TextBox3.Text = TextBox3.Text + "\r\n";
                TextBox4.Text = TextBox4.Text + "\r\n";
            }
            // The reader is closed before the connection; an exception earlier in the handler
            // skips both closes.
            rstAuthors.Close();
            objConnection.Close();
        }
    }
}
