using System;
using System.Data;

namespace ReadFields
{
    /// <summary>
    /// The typed data set that Form1 fills: the pubs authors table with its nine columns.
    /// </summary>
    public class DataSet1 : DataSet
    {
        public DataSet1()
        {
            DataTable authors = Tables.Add("authors");
            foreach (string name in new[] { "au_id", "au_lname", "au_fname", "phone", "address", "city", "state", "zip" })
            {
                authors.Columns.Add(name, typeof(string));
            }
            authors.Columns.Add("contract", typeof(bool));
            authors.PrimaryKey = new[] { authors.Columns["au_id"] };
        }
    }
}
