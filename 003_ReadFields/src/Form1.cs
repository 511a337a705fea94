/*
 * Clicking the button loads the authors table into the typed dataset through the adapter and
 * connection built in InitializeComponent, then writes four columns into four multiline text
 * boxes. Each box gets the column's name, a dashed rule, and then that column's value from every
 * row.
 */
using System;
using Microsoft.VisualBasic;
using System.Windows.Forms;
using System.Data.SqlClient;

namespace ReadFields
{
    public partial class Form1 : Form
    {
        [STAThread()]
		public static void Main()
		{
			Application.Run(new Form1());
		}

		public Form1() : base()
		{
			InitializeComponent();
		}

		private void Button1_Click(object sender, EventArgs e)
		{

			// Clearing first keeps rows from an earlier click out of the table that Fill reloads.
			DataSet11.Clear();
			SqlDataAdapter1.Fill(DataSet11);

			int i;
			int j;
			int k;
			int m;


			// Columns are picked by position, so the column order of the authors table decides
			// which field each box shows.
			this.TextBox1.Text = this.TextBox1.Text + this.DataSet11.Tables["authors"].Columns[0].ColumnName + "\r\n";
			this.TextBox2.Text = this.TextBox2.Text + this.DataSet11.Tables["authors"].Columns[1].ColumnName + "\r\n";
			this.TextBox3.Text = this.TextBox3.Text + this.DataSet11.Tables["authors"].Columns[2].ColumnName + "\r\n";
			this.TextBox4.Text = this.TextBox4.Text + this.DataSet11.Tables["authors"].Columns[3].ColumnName + "\r\n";

			this.TextBox1.Text = this.TextBox1.Text + "------------" + "\r\n";
			this.TextBox2.Text = this.TextBox2.Text + "------------" + "\r\n";
			this.TextBox3.Text = this.TextBox3.Text + "------------" + "\r\n";
			this.TextBox4.Text = this.TextBox4.Text + "------------" + "\r\n";
			
			// Each loop runs from 0 to Count minus 1, so an empty table shows only the headers.
			for (i = 0; i <= (DataSet11.Tables["authors"].Rows.Count - 1); i++)
			{
				TextBox1.Text = TextBox1.Text + DataSet11.Tables["authors"].Rows[i][0] + "\r\n";
			}
			for (j = 0; j <= (DataSet11.Tables["authors"].Rows.Count - 1); j++)
			{
			TextBox2.Text = TextBox2.Text + DataSet11.Tables["authors"].Rows[j][1] + "\r\n";
		}
			for (k = 0; k <= (DataSet11.Tables["authors"].Rows.Count - 1); k++)
			{
		TextBox3.Text = TextBox3.Text + DataSet11.Tables["authors"].Rows[k][2] + "\r\n";
		}
			for (m = 0; m <= (DataSet11.Tables["authors"].Rows.Count - 1); m++)
			{
		TextBox4.Text = TextBox4.Text + DataSet11.Tables["authors"].Rows[m][3] + "\r\n";
			}
		}
	}
}
