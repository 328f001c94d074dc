/*
 * Drives the Gantt demo's resource scheduler with synthetic mouse and key events and checks the
 * resulting dates, rows and counts. Bar gives the centre of an appointment's first rectangle, and
 * OneDay and OneRow are the pixel steps for moving a bar by one day or one row. A bar that may be
 * off screen is scrolled in with EnsureVisible before its position is taken.
 */
using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using PrivoTra.Calendars;
using Xunit;
using static DemoTests.StartTests;
using static DemoTests.Ui;

namespace DemoTests
{
    public class GanttTests : IDisposable
    {
        readonly PrivoTra.GanttDemo.GanttDemoForm form = new PrivoTra.GanttDemo.GanttDemoForm();
        readonly ResourceScheduler rs;
        // One column is 8 hours and 20 pixels wide.
        static readonly Size OneDay = new Size(60, 0), OneRow = new Size(0, 20);

        public GanttTests()
        {
            form.Show();
            rs = Field<ResourceScheduler>(form, "rs");
        }

        public void Dispose() { form.Dispose(); }

        Point Bar(int index) { return Middle(rs, rs.Appointments[index]); }

        [Fact]
        public void DraggingATaskMovesItAndTheHeaderBarFollows()
        {
            rs.Appointments[9].EnsureVisible();
            // Moving task 9 one day later starts it on 5 July, and header bar 0 stretches to end
            // on 7 July.
            Drag(rs, Bar(9), Bar(9) + OneDay);
            Assert.Equal(new DateTime(2010, 7, 5), rs.Appointments[9].Start);
            Assert.Equal(new DateTime(2010, 7, 7), rs.Appointments[0].End);
        }

        [Fact]
        public void DragsOntoHeaderRowsAndOfHeaderBarsAreRefused()
        {
            // One row above bar 1 is header row 0, so the drop is refused and the bar stays on row
            // 1; header bar 0 itself cannot be moved.
            Drag(rs, Bar(1), Bar(1) - OneRow);
            Assert.Equal(1, rs.Appointments[1].ResourceIndex);
            Drag(rs, Bar(0), Bar(0) + OneDay);
            Assert.Equal(new DateTime(2010, 6, 13), rs.Appointments[0].Start);
            // Across the database header row, two rows down from the last scheduler task.
            rs.Appointments[9].EnsureVisible();
            Drag(rs, Bar(9), Bar(9) + OneRow + OneRow);
            Assert.Equal(8, rs.Appointments[9].ResourceIndex);
        }

        [Fact]
        public void EscapePutsTheDraggedBarBack()
        {
            Mouse(rs, "Down", Bar(2));
            // Down and Move without Up already shift the bar from 16 to 17 June, and Escape then
            // restores the original start.
            Mouse(rs, "Move", Bar(2) + OneDay);
            Assert.Equal(new DateTime(2010, 6, 17), rs.Appointments[2].Start);
            Raise(rs, "OnKeyDown", new KeyEventArgs(Keys.Escape));
            Assert.Equal(new DateTime(2010, 6, 16), rs.Appointments[2].Start);
        }

        [Fact]
        public void SplitModeCutsTheNextClickedBarOnce()
        {
            ToolStripButton split = Field<ToolStripButton>(form, "toolCheckSplitMode");
            split.PerformClick();
            Assert.True(rs.SplitMode);
            // One click cuts bar 1 in two. The count goes from 19 to 20, the second part is
            // inserted at index 2 starting where the first ends, the parts are linked, and the
            // button unchecks itself.
            Mouse(rs, "Down", Bar(1));
            Assert.Equal(20, rs.Appointments.Count);
            Assert.False(split.Checked);
            Assert.Equal(rs.Appointments[1].End, rs.Appointments[2].Start);
            Assert.True(rs.Appointments[1].LinkWithNext);
            // Header bars refuse.
            split.PerformClick();
            Mouse(rs, "Down", Bar(0));
            Assert.Equal(20, rs.Appointments.Count);
        }

        [Fact]
        public void IncreaseModeKeepsABarAfterItsPredecessor()
        {
            Field<ToolStripButton>(form, "toolIncreaseMode").PerformClick();
            Assert.Equal(GrowMode.GrowString, rs.GrowMode);
            // With GrowString on, a drag one day earlier is held at 16 June; with it off, the same
            // drag reaches 15 June.
            Drag(rs, Bar(2), Bar(2) - OneDay);
            Assert.Equal(new DateTime(2010, 6, 16), rs.Appointments[2].Start);
            Field<ToolStripButton>(form, "toolIncreaseMode").PerformClick();
            Drag(rs, Bar(2), Bar(2) - OneDay);
            Assert.Equal(new DateTime(2010, 6, 15), rs.Appointments[2].Start);
        }

        [Fact]
        public void AddNewItemInsertsARowBelowTheSelectedOne()
        {
            // The row header of "Testing", row 7.
            Mouse(rs, "Down", new Point(20, 40 + 7 * 20 + 10));
            // The point (20, 190) is 40 pixels of header, plus seven rows of 20, plus half a row,
            // inside the row-header area. The new row goes in at index 8, so the row count goes
            // from 13 to 14.
            Assert.True(OnDialog<PrivoTra.GanttDemo.NewItemForm>(f =>
            {
                Field<TextBox>(f, "TitleEdit").Text = "Review";
                Field<NumericUpDown>(f, "ImageIndexEdit").Value = 1;
                Field<TextBox>(f, "IDEdit").Text = "A99";
                Press(f, DialogResult.OK);
            }, () => Field<ToolStripButton>(form, "toolAddNewItem").PerformClick()));
            Assert.Equal(14, rs.Resources.Count);
            Assert.Equal("Review", rs.Resources[8].SubItems[0].Text);
            Assert.Equal(1, rs.Resources[8].SubItems[0].ImageIndex);
            Assert.Equal("A99", rs.Resources[8].SubItems[1].Text);
            Assert.Equal(9, rs.Appointments[9].ResourceIndex);
            Assert.Equal(10, rs.Appointments[10].ResourceIndex);
        }

        [Fact]
        public void TypedBarIsAddedWithoutEndTerminator()
        {
            // Just right of the resource column, at the middle of empty row 8 (y = 210). The key
            // press opens the in-place editor, and Enter then adds the bar.
            Point empty = new Point(rs.LeftResourceWidth + 10, 40 + 8 * 20 + 10);
            Mouse(rs, "Down", empty);
            Raise(rs, "OnKeyPress", new KeyPressEventArgs('N'));
            TypeAndEnter(rs, "New task");
            Appointment added = rs.Appointments.Last();
            Assert.Equal(20, rs.Appointments.Count);
            Assert.Equal("New task", added.Text);
            Assert.Equal(8, added.ResourceIndex);
            Assert.Equal(AppTerminator.None, added.EndTerminator);
        }
    }
}
