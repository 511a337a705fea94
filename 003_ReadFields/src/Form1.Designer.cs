using System.Runtime.CompilerServices;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using Microsoft.VisualBasic;
using System.Drawing;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.Data.Common;
namespace ReadFields
{
    public partial class Form1 : Form
    {

        // Form overrides dispose to clean up the component list.
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }

		private SqlCommand _SqlUpdateCommand1;

		private SqlDataAdapter _SqlDataAdapter1;

		private TextBox _TextBox1;

		private SqlCommand _SqlSelectCommand1;

		private SqlCommand _SqlInsertCommand1;

		private Button _Button1;

		private DataSet1 _DataSet11;

		private SqlCommand _SqlDeleteCommand1;

		private Label _Label1;

		private TextBox _TextBox2;

		private SqlConnection _SqlConnection1;

		private TextBox _TextBox3;

		private TextBox _TextBox4;

		private System.ComponentModel.IContainer components;
	
        internal virtual TextBox TextBox1
		{
			get
			{
				return _TextBox1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_TextBox1 != null)
				{
				}
				_TextBox1 = value;
				if (_TextBox1 != null)
				{
				}
			}
		}
		
        internal virtual SqlDataAdapter SqlDataAdapter1
		{
			get
			{
				return _SqlDataAdapter1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_SqlDataAdapter1 != null)
				{
				}
				_SqlDataAdapter1 = value;
				if (_SqlDataAdapter1 != null)
				{
				}
			}
		}
		
        internal virtual SqlCommand SqlSelectCommand1
		{
			get
			{
				return _SqlSelectCommand1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_SqlSelectCommand1 != null)
				{
				}
				_SqlSelectCommand1 = value;
				if (_SqlSelectCommand1 != null)
				{
				}
			}
		}
		
        internal virtual SqlCommand SqlInsertCommand1
		{
			get
			{
				return _SqlInsertCommand1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_SqlInsertCommand1 != null)
				{
				}
				_SqlInsertCommand1 = value;
				if (_SqlInsertCommand1 != null)
				{
				}
			}
		}
		
        internal virtual SqlCommand SqlUpdateCommand1
		{
			get
			{
				return _SqlUpdateCommand1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_SqlUpdateCommand1 != null)
				{
				}
				_SqlUpdateCommand1 = value;
				if (_SqlUpdateCommand1 != null)
				{
				}
			}
		}
		
        internal virtual SqlCommand SqlDeleteCommand1
		{
			get
			{
				return _SqlDeleteCommand1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_SqlDeleteCommand1 != null)
				{
				}
				_SqlDeleteCommand1 = value;
				if (_SqlDeleteCommand1 != null)
				{
				}
			}
		}
		
        internal virtual SqlConnection SqlConnection1
		{
			get
			{
				return _SqlConnection1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_SqlConnection1 != null)
				{
				}
				_SqlConnection1 = value;
				if (_SqlConnection1 != null)
				{
				}
			}
		}
		
        internal virtual DataSet1 DataSet11
		{
			get
			{
				return _DataSet11;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_DataSet11 != null)
				{
				}
				_DataSet11 = value;
				if (_DataSet11 != null)
				{
				}
			}
		}
		
        internal virtual Button Button1
		{
			get
			{
				return _Button1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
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
		
        internal virtual Label Label1
		{
			get
			{
				return _Label1;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_Label1 != null)
				{
				}
				_Label1 = value;
				if (_Label1 != null)
				{
				}
			}
		}
		
        internal virtual TextBox TextBox2
		{
			get
			{
				return _TextBox2;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_TextBox2 != null)
				{
				}
				_TextBox2 = value;
				if (_TextBox2 != null)
				{
				}
			}
		}
		
        internal virtual TextBox TextBox3
		{
			get
			{
				return _TextBox3;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_TextBox3 != null)
				{
				}
				_TextBox3 = value;
				if (_TextBox3 != null)
				{
				}
			}
		}
		
        internal virtual TextBox TextBox4
		{
			get
			{
				return _TextBox4;
			}
			[MethodImpl(MethodImplOptions.Synchronized)]
            set
			{
				if (_TextBox4 != null)
				{
				}
				_TextBox4 = value;
				if (_TextBox4 != null)
				{
				}
			}
		}
		
		// NOTE: The following procedure is required by the Windows Form Designer.
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		[DebuggerStepThrough()]
        private void InitializeComponent()
		{
			this.TextBox1 = new TextBox();
			this.SqlDataAdapter1 = new SqlDataAdapter();
			this.SqlDeleteCommand1 = new SqlCommand();
			this.SqlConnection1 = new SqlConnection();
			this.SqlInsertCommand1 = new SqlCommand();
			this.SqlSelectCommand1 = new SqlCommand();
			this.SqlUpdateCommand1 = new SqlCommand();
			this.DataSet11 = new DataSet1();
			this.Button1 = new Button();
			this.Label1 = new Label();
			this.TextBox2 = new TextBox();
			this.TextBox3 = new TextBox();
			this.TextBox4 = new TextBox();
			((System.ComponentModel.ISupportInitialize)(this.DataSet11)).BeginInit();
			this.SuspendLayout();
			//
			//TextBox1
			//
			this.TextBox1.Location = new Point(8, 48);
			this.TextBox1.Multiline = true;
			this.TextBox1.Name = "TextBox1";
			this.TextBox1.ScrollBars = ScrollBars.Vertical;
			this.TextBox1.Size = new Size(96, 176);
			this.TextBox1.TabIndex = 0;
			this.TextBox1.Text = "";
			this.TextBox1.WordWrap = false;
			//
			//SqlDataAdapter1
			//
			this.SqlDataAdapter1.DeleteCommand = this.SqlDeleteCommand1;
			this.SqlDataAdapter1.InsertCommand = this.SqlInsertCommand1;
			this.SqlDataAdapter1.SelectCommand = this.SqlSelectCommand1;
			this.SqlDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
			new System.Data.Common.DataTableMapping("Table", "authors", new System.Data.Common.DataColumnMapping[] {
			new System.Data.Common.DataColumnMapping("au_id", "au_id"),
			new System.Data.Common.DataColumnMapping("au_lname", "au_lname"),
			new System.Data.Common.DataColumnMapping("au_fname", "au_fname"),
			new System.Data.Common.DataColumnMapping("phone", "phone"),
			new System.Data.Common.DataColumnMapping("address", "address"),
			new System.Data.Common.DataColumnMapping("city", "city"),
			new System.Data.Common.DataColumnMapping("state", "state"),
			new System.Data.Common.DataColumnMapping("zip", "zip"),
			new System.Data.Common.DataColumnMapping("contract", "contract")})});
			this.SqlDataAdapter1.UpdateCommand = this.SqlUpdateCommand1;
			//
			//SqlDeleteCommand1
			//
			this.SqlDeleteCommand1.CommandText = "DELETE FROM authors WHERE (au_id = @Original_au_id) AND (address = @Original_ad"+"dress OR @Original_address IS NULL AND address IS NULL) AND (au_fname = @Original_"+"au_fname) AND (au_lname = @Original_au_lname) AND (city = @Original_city OR @Or"+"iginal_city IS NULL AND city IS NULL) AND (contract = @Original_contract) AND (ph"+"one = @Original_phone) AND (state = @Original_state OR @Original_state IS NULL A"+"ND state IS NULL) AND (zip = @Original_zip OR @Original_zip IS NULL AND zip IS"+" NULL)";
			this.SqlDeleteCommand1.Connection = this.SqlConnection1;
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_au_id", SqlDbType.VarChar, 11, ParameterDirection.Input, false, 0, 0, "au_id", DataRowVersion.Original, null));
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_address", SqlDbType.VarChar, 40, ParameterDirection.Input, false, 0, 0, "address", DataRowVersion.Original, null));
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_au_fname", SqlDbType.VarChar, 20, ParameterDirection.Input, false, 0, 0, "au_fname", DataRowVersion.Original, null));
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_au_lname", SqlDbType.VarChar, 40, ParameterDirection.Input, false, 0, 0, "au_lname", DataRowVersion.Original, null));
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_city", SqlDbType.VarChar, 20, ParameterDirection.Input, false, 0, 0, "city", DataRowVersion.Original, null));
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_contract", SqlDbType.Bit, 1, ParameterDirection.Input, false, 0, 0, "contract", DataRowVersion.Original, null));
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_phone", SqlDbType.VarChar, 12, ParameterDirection.Input, false, 0, 0, "phone", DataRowVersion.Original, null));
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_state", SqlDbType.VarChar, 2, ParameterDirection.Input, false, 0, 0, "state", DataRowVersion.Original, null));
			this.SqlDeleteCommand1.Parameters.Add(new SqlParameter("@Original_zip", SqlDbType.VarChar, 5, ParameterDirection.Input, false, 0, 0, "zip", DataRowVersion.Original, null));
			//
			//SqlConnection1
			//
			this.SqlConnection1.ConnectionString = "workstation id=DEVBOX;packet size=4096;integrated security=SSPI;initial catalog="+"pubs;persist security info=False";
			//
			//SqlInsertCommand1
			//
			this.SqlInsertCommand1.CommandText = "INSERT INTO authors(au_id, au_lname, au_fname, phone, address, city, state, zip"+", contract) VALUES (@au_id, @au_lname, @au_fname, @phone, @address, @city, @st"+"ate, @zip, @contract); SELECT au_id, au_lname, au_fname, phone, address, city,"+" state, zip, contract FROM authors WHERE (au_id = @au_id)";
			this.SqlInsertCommand1.Connection = this.SqlConnection1;
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@au_id", SqlDbType.VarChar, 11, "au_id"));
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@au_lname", SqlDbType.VarChar, 40, "au_lname"));
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@au_fname", SqlDbType.VarChar, 20, "au_fname"));
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@phone", SqlDbType.VarChar, 12, "phone"));
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@address", SqlDbType.VarChar, 40, "address"));
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@city", SqlDbType.VarChar, 20, "city"));
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@state", SqlDbType.VarChar, 2, "state"));
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@zip", SqlDbType.VarChar, 5, "zip"));
			this.SqlInsertCommand1.Parameters.Add(new SqlParameter("@contract", SqlDbType.Bit, 1, "contract"));
			//
			//SqlSelectCommand1
			//
			this.SqlSelectCommand1.CommandText = "SELECT au_id, au_lname, au_fname, phone, address, city, state, zip, contract FR"+"OM authors";
			this.SqlSelectCommand1.Connection = this.SqlConnection1;
			//
			//SqlUpdateCommand1
			//
			this.SqlUpdateCommand1.CommandText = "UPDATE authors SET au_id = @au_id, au_lname = @au_lname, au_fname = @au_fname, p"+"hone = @phone, address = @address, city = @city, state = @state, zip = @zip, co"+"ntract = @contract WHERE (au_id = @Original_au_id) AND (address = @Original_add"+"ress OR @Original_address IS NULL AND address IS NULL) AND (au_fname = @Original"+"_au_fname) AND (au_lname = @Original_au_lname) AND (city = @Original_city OR @"+"Original_city IS NULL AND city IS NULL) AND (contract = @Original_contract) AN"+"D (phone = @Original_phone) AND (state = @Original_state OR @Original_state IS "+"NULL AND state IS NULL) AND (zip = @Original_zip OR @Original_zip IS NULL AND"+" zip IS NULL); SELECT au_id, au_lname, au_fname, phone, address, city, state,"+" zip, contract FROM authors WHERE (au_id = @au_id)";
			this.SqlUpdateCommand1.Connection = this.SqlConnection1;
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@au_id", SqlDbType.VarChar, 11, "au_id"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@au_lname", SqlDbType.VarChar, 40, "au_lname"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@au_fname", SqlDbType.VarChar, 20, "au_fname"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@phone", SqlDbType.VarChar, 12, "phone"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@address", SqlDbType.VarChar, 40, "address"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@city", SqlDbType.VarChar, 20, "city"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@state", SqlDbType.VarChar, 2, "state"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@zip", SqlDbType.VarChar, 5, "zip"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@contract", SqlDbType.Bit, 1, "contract"));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_au_id", SqlDbType.VarChar, 11, ParameterDirection.Input, false, 0, 0, "au_id", DataRowVersion.Original, null));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_address", SqlDbType.VarChar, 40, ParameterDirection.Input, false, 0, 0, "address", DataRowVersion.Original, null));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_au_fname", SqlDbType.VarChar, 20, ParameterDirection.Input, false, 0, 0, "au_fname", DataRowVersion.Original, null));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_au_lname", SqlDbType.VarChar, 40, ParameterDirection.Input, false, 0, 0, "au_lname", DataRowVersion.Original, null));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_city", SqlDbType.VarChar, 20, ParameterDirection.Input, false, 0, 0, "city", DataRowVersion.Original, null));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_contract", SqlDbType.Bit, 1, ParameterDirection.Input, false, 0, 0, "contract", DataRowVersion.Original, null));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_phone", SqlDbType.VarChar, 12, ParameterDirection.Input, false, 0, 0, "phone", DataRowVersion.Original, null));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_state", SqlDbType.VarChar, 2, ParameterDirection.Input, false, 0, 0, "state", DataRowVersion.Original, null));
			this.SqlUpdateCommand1.Parameters.Add(new SqlParameter("@Original_zip", SqlDbType.VarChar, 5, ParameterDirection.Input, false, 0, 0, "zip", DataRowVersion.Original, null));
			//
			//DataSet11
			//
			this.DataSet11.DataSetName = "DataSet1";
			this.DataSet11.Locale = new System.Globalization.CultureInfo("en-US");
			//
			//Button1
			//
			this.Button1.Location = new Point(184, 240);
			this.Button1.Name = "Button1";
			this.Button1.TabIndex = 1;
			this.Button1.Text = "Get data";
			//
			//Label1
			//
			this.Label1.Font = new Font("Microsoft Sans Serif", 24, FontStyle.Regular, GraphicsUnit.Point, 0);
			this.Label1.Location = new Point(8, 8);
			this.Label1.Name = "Label1";
			this.Label1.Size = new Size(408, 32);
			this.Label1.TabIndex = 2;
			this.Label1.Text = "Reading Data From Tables";
			//
			//TextBox2
			//
			this.TextBox2.Location = new Point(112, 48);
			this.TextBox2.Multiline = true;
			this.TextBox2.Name = "TextBox2";
			this.TextBox2.ScrollBars = ScrollBars.Vertical;
			this.TextBox2.Size = new Size(96, 176);
			this.TextBox2.TabIndex = 3;
			this.TextBox2.Text = "";
			//
			//TextBox3
			//
			this.TextBox3.Location = new Point(216, 48);
			this.TextBox3.Multiline = true;
			this.TextBox3.Name = "TextBox3";
			this.TextBox3.ScrollBars = ScrollBars.Vertical;
			this.TextBox3.Size = new Size(100, 176);
			this.TextBox3.TabIndex = 4;
			this.TextBox3.Text = "";
			//
			//TextBox4
			//
			this.TextBox4.Location = new Point(328, 48);
			this.TextBox4.Multiline = true;
			this.TextBox4.Name = "TextBox4";
			this.TextBox4.ScrollBars = ScrollBars.Vertical;
			this.TextBox4.Size = new Size(100, 176);
			this.TextBox4.TabIndex = 5;
			this.TextBox4.Text = "";
			//
			//Form1
			//
			this.AutoScaleBaseSize = new Size(5, 13);
			this.ClientSize = new Size(440, 273);
			this.Controls.Add(this.TextBox4);
			this.Controls.Add(this.TextBox3);
			this.Controls.Add(this.TextBox2);
			this.Controls.Add(this.Label1);
			this.Controls.Add(this.Button1);
			this.Controls.Add(this.TextBox1);
			this.Name = "Form1";
			this.Text = "Form1";
			((System.ComponentModel.ISupportInitialize)(this.DataSet11)).EndInit();
			this.ResumeLayout(false);
		}
	}
}
