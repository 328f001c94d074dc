/*
 * A modal dialog for a title, an image index of 0 to 3 and an ID. Enter presses OK and Escape
 * presses Cancel, and the edit fields are internal to the assembly.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace PrivoTra.GanttDemo
{
  /// <summary>
  /// Asks for the title, image index and ID of a new resource row.
  /// </summary>
  public class NewItemForm : System.Windows.Forms.Form
  {
    internal System.Windows.Forms.TextBox TitleEdit;
    internal System.Windows.Forms.NumericUpDown ImageIndexEdit;
    internal System.Windows.Forms.TextBox IDEdit;
    private System.Windows.Forms.Button buttonOK;
    private System.Windows.Forms.Button buttonCancel;

    public NewItemForm()
    {
      InitializeComponent();
    }

    private void InitializeComponent()
    {
      this.TitleEdit = new System.Windows.Forms.TextBox();
      this.ImageIndexEdit = new System.Windows.Forms.NumericUpDown();
      this.IDEdit = new System.Windows.Forms.TextBox();
      this.buttonOK = new System.Windows.Forms.Button();
      this.buttonCancel = new System.Windows.Forms.Button();
      this.TitleEdit.Location = new System.Drawing.Point(90, 12);
      this.TitleEdit.Size = new System.Drawing.Size(180, 20);
      this.ImageIndexEdit.Location = new System.Drawing.Point(90, 40);
      this.ImageIndexEdit.Maximum = 3;
      this.ImageIndexEdit.Size = new System.Drawing.Size(60, 20);
      this.IDEdit.Location = new System.Drawing.Point(90, 68);
      this.IDEdit.Size = new System.Drawing.Size(80, 20);
      this.buttonOK.DialogResult = System.Windows.Forms.DialogResult.OK;
      this.buttonOK.Location = new System.Drawing.Point(114, 100);
      this.buttonOK.Text = "OK";
      this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
      this.buttonCancel.Location = new System.Drawing.Point(195, 100);
      this.buttonCancel.Text = "Cancel";
      this.AcceptButton = this.buttonOK;
      this.CancelButton = this.buttonCancel;
      this.ClientSize = new System.Drawing.Size(284, 135);
      this.Controls.AddRange(new System.Windows.Forms.Control[] {
        new System.Windows.Forms.Label { Text = "Title", Location = new System.Drawing.Point(12, 15), Width = 75 },
        new System.Windows.Forms.Label { Text = "Image index", Location = new System.Drawing.Point(12, 43), Width = 75 },
        new System.Windows.Forms.Label { Text = "ID", Location = new System.Drawing.Point(12, 71), Width = 75 },
        this.TitleEdit, this.ImageIndexEdit, this.IDEdit, this.buttonOK, this.buttonCancel});
      this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
      this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
      this.Text = "Add new item";
    }
  }
}
