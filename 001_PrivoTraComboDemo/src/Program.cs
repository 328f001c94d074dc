/*
 * Shows the demo form repeatedly, reopening it at its last bounds while restart is true after it
 * closes.
 */
namespace PrivoTra.ComboDemo
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	internal class Program
	{
		public static bool restart = true;

		/// <summary>
		///   The main entry point for the application.
		/// </summary>
		[STAThread]
		private static void Main()
		{
			Application.EnableVisualStyles();
			Rectangle rectangle = Rectangle.Empty;
			while (restart)
			{
				restart = false;
				using (ComboDemoForm f = new ComboDemoForm())
				{
					// Empty only on the first pass, so that form keeps its default start position.
					if (rectangle != System.Drawing.Rectangle.Empty)
					{
						f.Bounds = rectangle;
						f.StartPosition = FormStartPosition.Manual;
					}
					Application.Run(f);
					rectangle = f.Bounds;
				}
			}
		}
	}
}
