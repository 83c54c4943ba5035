using System;
using System.Drawing;
using System.Windows.Forms;
using System.IO;

namespace GuiApp {
   /// <summary>
   /// Displays the source code for a given file.
   /// </summary>
   public class source_viewer : System.Windows.Forms.Form {
      private System.Windows.Forms.TextBox textBox1;
      private bool dirty;
      private string current_dir;
      private string current_file;
      private System.Windows.Forms.SaveFileDialog sv_fd;
      private System.Windows.Forms.Button button1;
      /// <summary>
      /// Required designer variable.
      /// </summary>
      private System.ComponentModel.Container components = null;

      /// <summary>
      /// The file is read inside the constructor, so a missing or unreadable file throws before the
      /// window ever exists.
      /// </summary>
      public source_viewer (string filename, string curr_dir) {
         current_file = filename;
         dirty = false;
         current_dir = curr_dir;

         //
         // Required for Windows Form Designer support
         //
         InitializeComponent ();

         // Must follow InitializeComponent because it writes into textBox1.
         Stream_File ();
      }

      /// <summary>
      /// Copies the contents of the given file into the text box for display.
      /// </summary>
      private void Stream_File () {
         StreamReader reader = new StreamReader (current_file);
         // Assigning Text raises TextChanged, which sets dirty; the next line clears it again so a
         // freshly loaded file is not seen as edited.
         textBox1.Text = reader.ReadToEnd ();
         dirty = false;
         reader.Close ();
      }

      /// <summary>
      /// Writes out anything in the text box to the current file (deletes
      /// everything in the previous file contents).
      /// </summary>
      private void Write_File () {
         // The dialog only confirms the save; the chosen FileName is ignored and the text is
         // always written back to current_file.
         FileDialog save_file = new SaveFileDialog ();
      
         save_file.FileName = current_file;
         if (save_file.ShowDialog () == DialogResult.OK) {
            StreamWriter writer = new StreamWriter (current_file, false);
            // The text is written as it stands, so a save adds nothing to the file.
            writer.Write (textBox1.Text);
            writer.Close ();
            dirty = false;
         }
         save_file.Dispose ();
         // Clearing the selection after saving leaves no text highlighted when focus returns to
         // the box.
         textBox1.SelectionStart = 0;
         textBox1.SelectionLength = 0; 
      }

      /// <summary>
      /// Clean up any resources being used.
      /// </summary>
      protected override void Dispose( bool disposing ) {
         if( disposing ) {
            if (components != null) 
               components.Dispose();
         }
         base.Dispose (disposing);
      }

		#region Windows Form Designer generated code
      /// <summary>
      /// Required method for Designer support - do not modify
      /// the contents of this method with the code editor.
      /// </summary>
      private void InitializeComponent () {
         this.textBox1 = new System.Windows.Forms.TextBox ();
         this.sv_fd = new System.Windows.Forms.SaveFileDialog ();
         this.button1 = new System.Windows.Forms.Button ();
         this.SuspendLayout ();
         // 
         // textBox1
         // 
         this.textBox1.AcceptsReturn = true;
         this.textBox1.AcceptsTab = true;
         this.textBox1.Location = new System.Drawing.Point (56, 24);
         this.textBox1.Multiline = true;
         this.textBox1.Name = "textBox1";
         this.textBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both;
         this.textBox1.Size = new System.Drawing.Size (704, 456);
         this.textBox1.TabIndex = 0;
         this.textBox1.Text = "";
         this.textBox1.WordWrap = false;
         this.textBox1.TextChanged += new System.EventHandler (this.textBox1_TextChanged);
         // 
         // button1
         // 
         this.button1.Location = new System.Drawing.Point (352, 504);
         this.button1.Name = "button1";
         this.button1.Size = new System.Drawing.Size (72, 32);
         this.button1.TabIndex = 1;
         this.button1.Text = "Close";
         this.button1.Click += new System.EventHandler (this.button1_Click);
         // 
         // source_viewer
         // 
         this.AutoScaleBaseSize = new System.Drawing.Size (5, 13);
         this.BackColor = System.Drawing.SystemColors.InactiveCaptionText;
         this.ClientSize = new System.Drawing.Size (808, 566);
         this.Controls.Add (this.button1);
         this.Controls.Add (this.textBox1);
         this.Name = "source_viewer";
         this.Text = "View / Edit Source Code";
         this.Closing += new System.ComponentModel.CancelEventHandler (this.source_viewer_Close);
         this.Load += new System.EventHandler (this.source_viewer_Load);
         this.ResumeLayout (false);

      }
		#endregion

      private void source_viewer_Load (object sender, System.EventArgs e) {
         // Set the title of the window to the current file name.
         Text = current_file;
      }

      private void source_viewer_Close(object sender, System.ComponentModel.CancelEventArgs e) {
         // Closing the window is the only place edits are saved, and only after the user confirms
         // in the dialog; a cancelled dialog discards the edits.
         if (dirty) 
            Write_File ();
         // The save dialog can change the process working directory, so the directory given at
         // construction is put back on every close.
         Environment.CurrentDirectory = current_dir;
      }

      private void textBox1_TextChanged(object sender, System.EventArgs e) {
         // Any change marks the text dirty, including one typed back to the original.
         dirty = true;
      }

      private void button1_Click(object sender, System.EventArgs e) {
         Close ();
      }
   }
}
