/*
 * Counts to a shared total from two worker threads, each adding 1 fifty times under a lock on one
 * shared counter object, then shows the total in a text box. The constructor creates the counter
 * and a first pair of threads. Each Start click runs both threads, waits for both to finish,
 * replaces them with new unstarted threads and then displays the total. The total is never reset,
 * so it grows by 100 per click: 100 after the first click, 200 after the second, and so on.
 */
namespace Synchronizer {
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using System;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Drawing;
    using System.Runtime.CompilerServices;
    using System.Threading;
    using System.Windows.Forms;


    /// <summary>
    /// Holds the running total that both worker threads update, and the instance itself is the
    /// object they lock on.
    /// </summary>
    public class counter
    {
        /// <summary>
        /// Starts at 0 and is read or written by the worker threads only while they hold the
        /// monitor on the owning counter.
        /// </summary>
        public int intTotal;

        public counter()
        {
        }
    }

    public class Form1 : Form
    {
        /// <summary>
        /// Shared by both thread procedures and Button1_Click, and created before any thread, so
        /// the lock target is already set when a thread starts.
        /// </summary>
        private counter counterObject;
        private IContainer components;
        private Label _Label1;

        internal virtual Label Label1
        {
            get { return this._Label1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                if (!ReferenceEquals(this._Label1, null))
                {
                }
                this._Label1 = value;
                if (!ReferenceEquals(this._Label1, null))
                {
                }
            }
        }

        public Form1()
        {
            this.counterObject = new counter();
            // The first pair of threads is created here, before the form's controls exist.
            this.Thread1 = new Thread(CounterProcedure1);
            this.Thread2 = new Thread(CounterProcedure2);
            this.InitializeComponent();
        }

        /// <summary>
        /// Windows Forms needs its UI thread to run in a single-threaded apartment.
        /// </summary>
        [STAThread]
        public static void Main()
        {
            Application.Run(new Form1());
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        [DebuggerStepThrough]
        private void InitializeComponent()
        {
            this.Button1 = new Button();
            this.TextBox1 = new TextBox();
            this.Label1 = new Label();
            this.Label2 = new Label();
            base.SuspendLayout();
            this.Button1.Location = new Point(24, 112);
            this.Button1.Name = "Button1";
            this.Button1.Size = new Size(112, 23);
            this.Button1.TabIndex = 0;
            this.Button1.Text = "Start";
            this.TextBox1.Location = new Point(168, 112);
            this.TextBox1.Name = "TextBox1";
            this.TextBox1.Size = new Size(112, 20);
            this.TextBox1.TabIndex = 1;
            this.TextBox1.Text = "";
            this.Label1.Location = new Point(168, 96);
            this.Label1.Name = "Label1";
            this.Label1.Size = new Size(100, 16);
            this.Label1.TabIndex = 2;
            this.Label1.Text = "Counted to:";
            this.Label2.Font = new Font("Microsoft Sans Serif", 24.0f, FontStyle.Regular, GraphicsUnit.Point, 0);
            this.Label2.Location = new Point(0, 0);
            this.Label2.Name = "Label2";
            this.Label2.Size = new Size(280, 72);
            this.Label2.TabIndex = 3;
            this.Label2.Text = "Synchronizing Threads";
            this.AutoScaleBaseSize = new Size(5, 13);
            this.ClientSize = new Size(292, 189);
            this.Controls.Add(this.Label2);
            this.Controls.Add(this.Label1);
            this.Controls.Add(this.TextBox1);
            this.Controls.Add(this.Button1);
            this.Name = "Form1";
            this.Text = "Form1";
            base.ResumeLayout(false);
        }

        private void Button1_Click(object sender, EventArgs e)
        {
            this.Thread1.Start();
            this.Thread2.Start();
            // Both joins must return before the total is read, or the text box could show a count
            // that is still rising.
            this.Thread1.Join();
            this.Thread2.Join();
            // A thread can be started only once, so the next click gets a fresh pair.
            this.Thread1 = new Thread(CounterProcedure1);
            this.Thread2 = new Thread(CounterProcedure2);
            this.TextBox1.Text = Conversions.ToString(this.counterObject.intTotal);
        }

        private void CounterProcedure1()
        {
            int intLoopIndex = 1;
            do
            {
                object objTotal;
                // The sleep between the read and the write gives the other thread a chance to run,
                // and the lock keeps that window to one thread at a time. Without it, both threads
                // could read 5 and both write 6, and one increment would be lost.
                Monitor.Enter(this.counterObject);
                try
                {
                    objTotal = this.counterObject.intTotal;
                    Thread.Sleep(1);
                    // AddObject adds 1 to the boxed int, and ToInteger turns the sum back into an
                    // int for the field.
                    this.counterObject.intTotal = Conversions.ToInteger(Operators.AddObject(objTotal, 1));
                }
                finally
                {
                    Monitor.Exit(this.counterObject);
                }
                intLoopIndex++;
            }
            while (intLoopIndex <= 50);
        }

        /// <summary>
        /// Same steps as CounterProcedure1; the two run at the same time against the same counter
        /// and lock.
        /// </summary>
        private void CounterProcedure2()
        {
            int intLoopIndex = 1;
            do
            {
                object objTotal;
                Monitor.Enter(this.counterObject);
                try
                {
                    objTotal = this.counterObject.intTotal;
                    Thread.Sleep(1);
                    this.counterObject.intTotal = Conversions.ToInteger(Operators.AddObject(objTotal, 1));
                }
                finally
                {
                    Monitor.Exit(this.counterObject);
                }
                intLoopIndex++;
            }
            while (intLoopIndex <= 50);
        }
        private Button _Button1;

        internal virtual Button Button1
        {
            get { return this._Button1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                // A freshly built delegate can remove the one added earlier because delegates with
                // the same target and method compare equal. As a result, the click handler stays
                // attached only to the button currently held.
                EventHandler handler = new EventHandler(this.Button1_Click);
                if (!ReferenceEquals(this._Button1, null))
                {
                    this._Button1.Click -= handler;
                }
                this._Button1 = value;
                if (!ReferenceEquals(this._Button1, null))
                {
                    this._Button1.Click += handler;
                }
            }
        }
        private Label _Label2;
        private TextBox _TextBox1;

        internal virtual TextBox TextBox1
        {
            get { return this._TextBox1; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                if (!ReferenceEquals(this._TextBox1, null))
                {
                }
                this._TextBox1 = value;
                if (!ReferenceEquals(this._TextBox1, null))
                {
                }
            }
        }
        private Thread Thread1;
        private Thread Thread2;

        internal virtual Label Label2
        {
            get { return this._Label2; }
            [MethodImpl(MethodImplOptions.Synchronized)]
            set {
                if (!ReferenceEquals(this._Label2, null))
                {
                }
                this._Label2 = value;
                if (!ReferenceEquals(this._Label2, null))
                {
                }
            }
        }
    }
}
