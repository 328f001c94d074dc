/*
 * Starts the Gantt demo form on a single-threaded apartment message loop.
 */
using System;
using System.Windows.Forms;

namespace PrivoTra.GanttDemo
{
  static class Program
  {
    [STAThread]
    static void Main()
    {
      Application.Run(new GanttDemoForm());
    }
  }
}
