/*
 * Enables visual styles, then runs MainForm's message loop on an STA thread until the form closes.
 */
using System;
using System.Windows.Forms;

namespace PrivoTra.OwnerDrawDemo
{
	class Program
	{
		[STAThread]
		static void Main()
		{
			// Must run before MainForm creates its controls, or they keep the classic look.
			Application.EnableVisualStyles();
			Application.Run(new MainForm());
		}
	}
}
