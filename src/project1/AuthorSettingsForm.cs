/*
 * Lets the user view and edit an author prologue record (name, phone, email, info, language,
 * platform) kept in an "author.xml" file. The constructor builds the parser on a folder path from
 * PathFinder. The Load handler reads the stored record into the text boxes. Save validates every
 * field, copies the trimmed text back into that same record and writes it out.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
namespace project1
{
	public class AuthorSettingsForm : System.Windows.Forms.Form
	{
		/// <summary>
		/// Replaced by the parser's result on Load; save_button_Click then overwrites its fields in
		/// place and writes this same object back.
		/// </summary>
		AuthorPrologueParse.AuthorData a_data;
		#region Controls
		private System.Windows.Forms.Label title_label;				//	Form title label
		private System.Windows.Forms.GroupBox proloque_group_box;
		private System.Windows.Forms.Label plat_label;
		private System.Windows.Forms.Label name_label;
		private System.Windows.Forms.Label phone_label;
		private System.Windows.Forms.Label email_label;
		private System.Windows.Forms.Label info_label;
		private System.Windows.Forms.Label lang_label;
		#endregion
		private System.Windows.Forms.TextBox name_textbox;
		private System.Windows.Forms.TextBox phone_textbox;
		private System.Windows.Forms.TextBox lang_textbox;
		private System.Windows.Forms.TextBox plat_textbox;
		private System.Windows.Forms.TextBox email_textbox;
		private System.Windows.Forms.RichTextBox info_richtextbox;
		private System.Windows.Forms.Button save_button;
		private System.Windows.Forms.Button button1;
		#region Variables
		private AuthorPrologueParse.XmlParser xmlparser;
		#endregion
		private System.ComponentModel.Container components = null;
		public AuthorSettingsForm()
		{
			InitializeComponent();
			a_data = new AuthorPrologueParse.AuthorData();
			xmlparser = new AuthorPrologueParse.XmlParser( PathFinder.pathfinder.Find_Path( 5, 0 ) + "author.xml" );
		}
		protected override void Dispose( bool disposing )
		{
			if ( disposing && components != null ) components.Dispose();
			base.Dispose( disposing );
		}
		/// <summary>
		/// Returns false at the first failing check, after showing a message box, so the user sees
		/// only one problem at a time. Example: "(12) 34-56" passes the phone check, while "12.34"
		/// fails at the '.'.
		/// </summary>
		protected bool Validate_Input_Selected()
		{
			
			// Lengths are checked on the trimmed text, as save_button_Click saves it.
			if( name_textbox.Text.Trim().Length > 0 &&
				info_richtextbox.Text.Trim().Length > 0 &&
				plat_textbox.Text.Trim().Length >0 &&
				lang_textbox.Text.Trim().Length > 0 &&
				phone_textbox.Text.Trim().Length > 0 &&
				email_textbox.Text.Trim().Length > 0  )
			{
				//  Check for phone number: only digits, spaces, parentheses and dashes
				for(int i = 0; i < phone_textbox.Text.Length; i++) 
				{
					if( !Char.IsDigit(phone_textbox.Text, i) && 
						phone_textbox.Text[i] != ' ' && 
						phone_textbox.Text[i] != '(' && 
						phone_textbox.Text[i] != ')' && 
						phone_textbox.Text[i] != '-' )
					{
						MessageBox.Show("Bad Phone Number Format");
						return false;
					}
				}
				//  Check Email Address: must contain '@'
				bool at = false;
				char curr_c;
				string answer = email_textbox.Text;
				// Any single '@' anywhere is enough, so "a@b" passes and "ab" fails.
				for(int i = 0; i < answer.Length; i++)
				{
					curr_c = answer[i];
					if(curr_c == '@')
						at = true;
				}
				if(!at)
				{
					MessageBox.Show("Bad Email Address Format");
					return false;
				}
				return true;
			}
			else
			{
				MessageBox.Show("All fields must have specifed values");
				return false;
			}
		}
		private void InitializeComponent()
		{
			
			this.proloque_group_box = new System.Windows.Forms.GroupBox();
			this.lang_textbox = new System.Windows.Forms.TextBox();
			this.lang_label = new System.Windows.Forms.Label();
			this.plat_textbox = new System.Windows.Forms.TextBox();
			this.plat_label = new System.Windows.Forms.Label();
			this.name_label = new System.Windows.Forms.Label();
			this.name_textbox = new System.Windows.Forms.TextBox();
			this.phone_label = new System.Windows.Forms.Label();
			this.phone_textbox = new System.Windows.Forms.TextBox();
			this.email_label = new System.Windows.Forms.Label();
			this.email_textbox = new System.Windows.Forms.TextBox();
			this.info_label = new System.Windows.Forms.Label();
			this.info_richtextbox = new System.Windows.Forms.RichTextBox();
			this.title_label = new System.Windows.Forms.Label();
			this.save_button = new System.Windows.Forms.Button();
			this.button1 = new System.Windows.Forms.Button();
			this.proloque_group_box.SuspendLayout();
			this.SuspendLayout();
			// 
			// proloque_group_box
			// 
			this.proloque_group_box.Controls.Add(this.lang_textbox);
			this.proloque_group_box.Controls.Add(this.lang_label);
			this.proloque_group_box.Controls.Add(this.plat_textbox);
			this.proloque_group_box.Controls.Add(this.plat_label);
			this.proloque_group_box.Controls.Add(this.name_label);
			this.proloque_group_box.Controls.Add(this.name_textbox);
			this.proloque_group_box.Controls.Add(this.phone_label);
			this.proloque_group_box.Controls.Add(this.phone_textbox);
			this.proloque_group_box.Controls.Add(this.email_label);
			this.proloque_group_box.Controls.Add(this.email_textbox);
			this.proloque_group_box.Controls.Add(this.info_label);
			this.proloque_group_box.Controls.Add(this.info_richtextbox);
			this.proloque_group_box.Location = new System.Drawing.Point(40, 56);
			this.proloque_group_box.Name = "proloque_group_box";
			this.proloque_group_box.Size = new System.Drawing.Size(424, 200);
			this.proloque_group_box.TabIndex = 32;
			this.proloque_group_box.TabStop = false;
			this.proloque_group_box.Text = "Proloque:";
			// 
			// lang_textbox
			// 
			this.lang_textbox.Location = new System.Drawing.Point(128, 168);
			this.lang_textbox.Name = "lang_textbox";
			this.lang_textbox.Size = new System.Drawing.Size(248, 20);
			this.lang_textbox.TabIndex = 34;
			this.lang_textbox.Text = "";
			// 
			// lang_label
			// 
			this.lang_label.Location = new System.Drawing.Point(40, 168);
			this.lang_label.Name = "lang_label";
			this.lang_label.Size = new System.Drawing.Size(80, 23);
			this.lang_label.TabIndex = 33;
			this.lang_label.Text = "Language";
			// 
			// plat_textbox
			// 
			this.plat_textbox.Location = new System.Drawing.Point(128, 144);
			this.plat_textbox.Name = "plat_textbox";
			this.plat_textbox.Size = new System.Drawing.Size(248, 20);
			this.plat_textbox.TabIndex = 32;
			this.plat_textbox.Text = "";
			// 
			// plat_label
			// 
			this.plat_label.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.plat_label.Location = new System.Drawing.Point(40, 144);
			this.plat_label.Name = "plat_label";
			this.plat_label.Size = new System.Drawing.Size(80, 16);
			this.plat_label.TabIndex = 31;
			this.plat_label.Text = "Platform:";
			this.plat_label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// name_label
			// 
			this.name_label.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.name_label.Location = new System.Drawing.Point(40, 24);
			this.name_label.Name = "name_label";
			this.name_label.Size = new System.Drawing.Size(56, 16);
			this.name_label.TabIndex = 6;
			this.name_label.Text = "Name:";
			this.name_label.TextAlign = System.Drawing.ContentAlignment.BottomLeft;
			// 
			// name_textbox
			// 
			this.name_textbox.Location = new System.Drawing.Point(128, 24);
			this.name_textbox.Name = "name_textbox";
			this.name_textbox.Size = new System.Drawing.Size(248, 20);
			this.name_textbox.TabIndex = 1;
			this.name_textbox.Text = "";
			// 
			// phone_label
			// 
			this.phone_label.Location = new System.Drawing.Point(40, 48);
			this.phone_label.Name = "phone_label";
			this.phone_label.Size = new System.Drawing.Size(56, 16);
			this.phone_label.TabIndex = 25;
			this.phone_label.Text = "Phone:";
			this.phone_label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
			// 
			// phone_textbox
			// 
			this.phone_textbox.Location = new System.Drawing.Point(128, 48);
			this.phone_textbox.Name = "phone_textbox";
			this.phone_textbox.Size = new System.Drawing.Size(88, 20);
			this.phone_textbox.TabIndex = 24;
			this.phone_textbox.Text = "";
			// 
			// email_label
			// 
			this.email_label.Location = new System.Drawing.Point(40, 72);
			this.email_label.Name = "email_label";
			this.email_label.Size = new System.Drawing.Size(64, 16);
			this.email_label.TabIndex = 27;
			this.email_label.Text = "Email:";
			// 
			// email_textbox
			// 
			this.email_textbox.Location = new System.Drawing.Point(128, 72);
			this.email_textbox.Name = "email_textbox";
			this.email_textbox.Size = new System.Drawing.Size(248, 20);
			this.email_textbox.TabIndex = 26;
			this.email_textbox.Text = "";
			// 
			// info_label
			// 
			this.info_label.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.info_label.Location = new System.Drawing.Point(40, 96);
			this.info_label.Name = "info_label";
			this.info_label.Size = new System.Drawing.Size(80, 23);
			this.info_label.TabIndex = 28;
			this.info_label.Text = "Additional Info:";
			// 
			// info_richtextbox
			// 
			this.info_richtextbox.Location = new System.Drawing.Point(128, 96);
			this.info_richtextbox.Name = "info_richtextbox";
			this.info_richtextbox.Size = new System.Drawing.Size(248, 40);
			this.info_richtextbox.TabIndex = 30;
			this.info_richtextbox.Text = "";
			// 
			// title_label
			// 
			this.title_label.Location = new System.Drawing.Point(152, 16);
			this.title_label.Name = "title_label";
			this.title_label.Size = new System.Drawing.Size(208, 24);
			this.title_label.TabIndex = 33;
			this.title_label.Text = "Author Prologue Settings";
			this.title_label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// save_button
			// 
			this.save_button.Location = new System.Drawing.Point(88, 264);
			this.save_button.Name = "save_button";
			this.save_button.Size = new System.Drawing.Size(104, 32);
			this.save_button.TabIndex = 34;
			this.save_button.Text = "Save";
			this.save_button.Click += new System.EventHandler(this.save_button_Click);
			// 
			// button1
			// 
			this.button1.Location = new System.Drawing.Point(312, 264);
			this.button1.Name = "button1";
			this.button1.Size = new System.Drawing.Size(104, 32);
			this.button1.TabIndex = 35;
			this.button1.Text = "Close";
			this.button1.Click += new System.EventHandler(this.button1_Click);
			// 
			// AuthorSettingsForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.BackColor = System.Drawing.SystemColors.InactiveCaptionText;
			this.ClientSize = new System.Drawing.Size(512, 310);
			this.Controls.Add(button1);
			this.Controls.Add(save_button);
			this.Controls.Add(title_label);
			this.Controls.Add(proloque_group_box);
			this.Name = "AuthorSettingsForm";
			this.Text = "Author Settings";
			this.Load +=new EventHandler(AuthorSettingsForm_Load);
			this.proloque_group_box.ResumeLayout(false);
			this.ResumeLayout(false);
		}
		private void AuthorSettingsForm_Load(object sender, System.EventArgs e)
		{
			// Fills the boxes from the file each time the form loads, so they start with the last
			// saved values.
			a_data = xmlparser.read();
			this.name_textbox.Text = a_data.Name;
			this.phone_textbox.Text = a_data.Phone;
			this.email_textbox.Text = a_data.Email;
			this.info_richtextbox.Text = a_data.Info;
			this.lang_textbox.Text = a_data.Language;
			this.plat_textbox.Text = a_data.Plat;
		}
		private void save_button_Click(object sender, System.EventArgs e)
		{
			// Nothing is copied or written unless validation passes, so invalid input leaves the
			// stored file unchanged.
			if(Validate_Input_Selected() == true)
			{
				a_data.Name			= this.name_textbox.Text.Trim();
				a_data.Phone		= this.phone_textbox.Text.Trim();
				a_data.Email		= this.email_textbox.Text.Trim();
				a_data.Info			= this.info_richtextbox.Text.Trim();
				a_data.Language		= this.lang_textbox.Text.Trim();
				a_data.Plat			= this.plat_textbox.Text.Trim();

				// Writes only when Save is clicked; button1_Click closes the form without writing,
				// so edits not yet saved are dropped.
				xmlparser.write(a_data);
				MessageBox.Show("Author Content Saved!");
			}
		}
		private void button1_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}
	}
}
