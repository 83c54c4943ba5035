/*
 * Runs the main window of a code generator: the user picks a project type, fills in names, a
 * description and an output folder, and presses Generate to get a .cs source file and a .csproj
 * file there. Choosing a type builds a matching source builder and project builder from templates
 * located with pathfinder, and sets the Clicked and IsLibProj flags. Generation validates the
 * fields, copies them into both builders, records library projects so that later Windows projects
 * receive their names, writes both files and lists the project path. Generate must follow a type
 * selection, because the builders stay null until then.
 */
using System;
using System.IO;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Source_Code_Builder;
using Project_Builder;
using GuiApp;
using PathFinder;

namespace project1
{
	/// <summary>
	/// Summary description for mainForm.
	/// </summary>
	public class mainForm : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Label namespace_label;
		private System.Windows.Forms.Label filename_label;
		private System.Windows.Forms.Label path_label;
		private System.Windows.Forms.TextBox classname_textbox;
		private System.Windows.Forms.Label classname_label;
		private System.Windows.Forms.TextBox namespace_textbox;
		private System.Windows.Forms.ComboBox projtype_combobox;
		private System.Windows.Forms.TextBox path_textbox;
		private System.Windows.Forms.GroupBox projinfo_groupbox;
		private System.Windows.Forms.TextBox filename_textbox;
		private System.Windows.Forms.GroupBox projtype_groupbox;
		private System.Windows.Forms.Button generate_button;
		private System.Windows.Forms.Label title_label;
		private System.Windows.Forms.Button quit_button;
		private System.Windows.Forms.ListBox libfiles_listbox;
		private System.Windows.Forms.GroupBox libfile_groupbox;
		private System.Windows.Forms.Button prologue_button;
		private System.Windows.Forms.Label label_module_description;
		private System.Windows.Forms.RichTextBox module_descr_richTextBox;
		private System.Windows.Forms.Button button_path;
		private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog_path;
		source_viewer v_form;
		private AuthorSettingsForm author_form;
		private Project_Builder.ProjectBuilder project_builder;
		private Source_Code_Builder.SourceBuilder source_builder;
		/// <summary>
		/// Hold names from the library projects generated so far. The namespace and file lists skip
		/// duplicates while the class list keeps every entry, and all three are passed to the
		/// Windows builders.
		/// </summary>
		private ArrayList library_list_filename;
		private ArrayList library_list_namespace;
		private ArrayList library_list_classname;
		/// <summary>
		/// Stays false until a project type is chosen; generate_button_Click checks it because the
		/// builders are null before that.
		/// </summary>
		private bool clicked;
		private bool is_lib_proj;
        private Button button_modify_source;
        private OpenFileDialog openFileDialog1;
        private ListBox allfiles_listbox;
        private Label label1;
		private Label label2;
		/// <summary>
		/// Working directory captured at construction and handed to source_viewer.
		/// </summary>
		private string curr_dir;
		
		private bool Clicked {

			get
			{
				return clicked;
			}

			set
			{
				clicked = value;
			}

		}
		
		private bool IsLibProj {

			get
			{
				return is_lib_proj;
			}

			set
			{
				is_lib_proj = value;
			}

		}

		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		public mainForm()
		{
			//
			// Required for Windows Form Designer support
			//
			IsLibProj = Clicked = false;
			curr_dir = System.Environment.CurrentDirectory;
			library_list_filename = new ArrayList();
			library_list_classname = new ArrayList();
			library_list_namespace = new ArrayList();
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            this.classname_textbox = new System.Windows.Forms.TextBox();
            this.namespace_label = new System.Windows.Forms.Label();
            this.classname_label = new System.Windows.Forms.Label();
            this.namespace_textbox = new System.Windows.Forms.TextBox();
            this.projtype_combobox = new System.Windows.Forms.ComboBox();
            this.path_textbox = new System.Windows.Forms.TextBox();
            this.generate_button = new System.Windows.Forms.Button();
            this.title_label = new System.Windows.Forms.Label();
            this.quit_button = new System.Windows.Forms.Button();
            this.libfiles_listbox = new System.Windows.Forms.ListBox();
            this.projinfo_groupbox = new System.Windows.Forms.GroupBox();
            this.button_modify_source = new System.Windows.Forms.Button();
            this.button_path = new System.Windows.Forms.Button();
            this.module_descr_richTextBox = new System.Windows.Forms.RichTextBox();
            this.label_module_description = new System.Windows.Forms.Label();
            this.filename_label = new System.Windows.Forms.Label();
            this.filename_textbox = new System.Windows.Forms.TextBox();
            this.projtype_groupbox = new System.Windows.Forms.GroupBox();
            this.path_label = new System.Windows.Forms.Label();
            this.prologue_button = new System.Windows.Forms.Button();
            this.libfile_groupbox = new System.Windows.Forms.GroupBox();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.allfiles_listbox = new System.Windows.Forms.ListBox();
            this.folderBrowserDialog_path = new System.Windows.Forms.FolderBrowserDialog();
            this.openFileDialog1 = new System.Windows.Forms.OpenFileDialog();
            this.projinfo_groupbox.SuspendLayout();
            this.projtype_groupbox.SuspendLayout();
            this.libfile_groupbox.SuspendLayout();
            this.SuspendLayout();
            // 
            // classname_textbox
            // 
            this.classname_textbox.Location = new System.Drawing.Point(144, 32);
            this.classname_textbox.Name = "classname_textbox";
            this.classname_textbox.Size = new System.Drawing.Size(248, 20);
            this.classname_textbox.TabIndex = 3;
            this.classname_textbox.Text = "";
            // 
            // namespace_label
            // 
            this.namespace_label.Location = new System.Drawing.Point(40, 56);
            this.namespace_label.Name = "namespace_label";
            this.namespace_label.Size = new System.Drawing.Size(72, 23);
            this.namespace_label.TabIndex = 7;
            this.namespace_label.Text = "Namespace:";
            // 
            // classname_label
            // 
            this.classname_label.Location = new System.Drawing.Point(40, 32);
            this.classname_label.Name = "classname_label";
            this.classname_label.Size = new System.Drawing.Size(80, 16);
            this.classname_label.TabIndex = 9;
            this.classname_label.Text = "Class Name:";
            // 
            // namespace_textbox
            // 
            this.namespace_textbox.Location = new System.Drawing.Point(144, 56);
            this.namespace_textbox.Name = "namespace_textbox";
            this.namespace_textbox.Size = new System.Drawing.Size(248, 20);
            this.namespace_textbox.TabIndex = 11;
            this.namespace_textbox.Text = "";
            // 
            // projtype_combobox
            // 
            this.projtype_combobox.Items.AddRange(new object[] {
            "Console  ",
            "Library    ",
            "Interface",
            "Windows"});
            this.projtype_combobox.Location = new System.Drawing.Point(112, 16);
            this.projtype_combobox.Name = "projtype_combobox";
            this.projtype_combobox.Size = new System.Drawing.Size(248, 21);
            this.projtype_combobox.TabIndex = 13;
            this.projtype_combobox.Text = "Project Type";
            this.projtype_combobox.SelectedIndexChanged += new System.EventHandler(this.projtype_combobox_SelectedIndexChanged);
            // 
            // path_textbox
            // 
            this.path_textbox.ForeColor = System.Drawing.SystemColors.InactiveCaptionText;
            this.path_textbox.Location = new System.Drawing.Point(144, 80);
            this.path_textbox.Name = "path_textbox";
            this.path_textbox.ReadOnly = true;
            this.path_textbox.Size = new System.Drawing.Size(248, 20);
            this.path_textbox.TabIndex = 17;
            this.path_textbox.Text = "";
            // 
            // generate_button
            // 
            this.generate_button.Location = new System.Drawing.Point(88, 432);
            this.generate_button.Name = "generate_button";
            this.generate_button.Size = new System.Drawing.Size(75, 32);
            this.generate_button.TabIndex = 19;
            this.generate_button.Text = "Generate";
            this.generate_button.Click += new System.EventHandler(this.generate_button_Click);
            // 
            // title_label
            // 
            this.title_label.Font = new System.Drawing.Font("Microsoft Sans Serif", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((System.Byte)(0)));
            this.title_label.Location = new System.Drawing.Point(248, 24);
            this.title_label.Name = "title_label";
            this.title_label.Size = new System.Drawing.Size(360, 32);
            this.title_label.TabIndex = 20;
            this.title_label.Text = "CodeGen Ver. 1.0";
            this.title_label.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // quit_button
            // 
            this.quit_button.Location = new System.Drawing.Point(336, 432);
            this.quit_button.Name = "quit_button";
            this.quit_button.Size = new System.Drawing.Size(75, 32);
            this.quit_button.TabIndex = 21;
            this.quit_button.Text = "Quit";
            this.quit_button.Click += new System.EventHandler(this.quit_button_Click);
            // 
            // libfiles_listbox
            // 
            this.libfiles_listbox.HorizontalExtent = 500;
            this.libfiles_listbox.HorizontalScrollbar = true;
            this.libfiles_listbox.Location = new System.Drawing.Point(208, 40);
            this.libfiles_listbox.Name = "libfiles_listbox";
            this.libfiles_listbox.ScrollAlwaysVisible = true;
            this.libfiles_listbox.Size = new System.Drawing.Size(184, 277);
            this.libfiles_listbox.Sorted = true;
            this.libfiles_listbox.TabIndex = 22;
            // 
            // projinfo_groupbox
            // 
            this.projinfo_groupbox.Controls.Add(this.button_modify_source);
            this.projinfo_groupbox.Controls.Add(this.button_path);
            this.projinfo_groupbox.Controls.Add(this.module_descr_richTextBox);
            this.projinfo_groupbox.Controls.Add(this.label_module_description);
            this.projinfo_groupbox.Controls.Add(this.filename_label);
            this.projinfo_groupbox.Controls.Add(this.filename_textbox);
            this.projinfo_groupbox.Controls.Add(this.projtype_groupbox);
            this.projinfo_groupbox.Controls.Add(this.path_label);
            this.projinfo_groupbox.Controls.Add(this.classname_textbox);
            this.projinfo_groupbox.Controls.Add(this.classname_label);
            this.projinfo_groupbox.Controls.Add(this.namespace_label);
            this.projinfo_groupbox.Controls.Add(this.namespace_textbox);
            this.projinfo_groupbox.Controls.Add(this.path_textbox);
            this.projinfo_groupbox.Controls.Add(this.prologue_button);
            this.projinfo_groupbox.Location = new System.Drawing.Point(40, 88);
            this.projinfo_groupbox.Name = "projinfo_groupbox";
            this.projinfo_groupbox.Size = new System.Drawing.Size(464, 336);
            this.projinfo_groupbox.TabIndex = 32;
            this.projinfo_groupbox.TabStop = false;
            this.projinfo_groupbox.Text = "Project Info:";
            // 
            // button_modify_source
            // 
            this.button_modify_source.Location = new System.Drawing.Point(264, 296);
            this.button_modify_source.Name = "button_modify_source";
            this.button_modify_source.Size = new System.Drawing.Size(168, 32);
            this.button_modify_source.TabIndex = 38;
            this.button_modify_source.Text = "Modify Source Code File";
            this.button_modify_source.Click += new System.EventHandler(this.button_modify_source_Click);
            // 
            // button_path
            // 
            this.button_path.Location = new System.Drawing.Point(400, 80);
            this.button_path.Name = "button_path";
            this.button_path.Size = new System.Drawing.Size(56, 24);
            this.button_path.TabIndex = 37;
            this.button_path.Text = "Path";
            this.button_path.Click += new System.EventHandler(this.button_path_Click);
            // 
            // module_descr_richTextBox
            // 
            this.module_descr_richTextBox.Location = new System.Drawing.Point(144, 128);
            this.module_descr_richTextBox.Name = "module_descr_richTextBox";
            this.module_descr_richTextBox.Size = new System.Drawing.Size(248, 48);
            this.module_descr_richTextBox.TabIndex = 36;
            this.module_descr_richTextBox.Text = "";
            // 
            // label_module_description
            // 
            this.label_module_description.Location = new System.Drawing.Point(40, 128);
            this.label_module_description.Name = "label_module_description";
            this.label_module_description.Size = new System.Drawing.Size(104, 16);
            this.label_module_description.TabIndex = 35;
            this.label_module_description.Text = "Module Description:";
            this.label_module_description.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // filename_label
            // 
            this.filename_label.Location = new System.Drawing.Point(40, 104);
            this.filename_label.Name = "filename_label";
            this.filename_label.Size = new System.Drawing.Size(80, 16);
            this.filename_label.TabIndex = 20;
            this.filename_label.Text = "Filename:";
            this.filename_label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            // 
            // filename_textbox
            // 
            this.filename_textbox.Location = new System.Drawing.Point(144, 104);
            this.filename_textbox.Name = "filename_textbox";
            this.filename_textbox.Size = new System.Drawing.Size(248, 20);
            this.filename_textbox.TabIndex = 19;
            this.filename_textbox.Text = "";
            // 
            // projtype_groupbox
            // 
            this.projtype_groupbox.Controls.Add(this.projtype_combobox);
            this.projtype_groupbox.Location = new System.Drawing.Point(32, 192);
            this.projtype_groupbox.Name = "projtype_groupbox";
            this.projtype_groupbox.Size = new System.Drawing.Size(376, 48);
            this.projtype_groupbox.TabIndex = 18;
            this.projtype_groupbox.TabStop = false;
            this.projtype_groupbox.Text = "Select Project Type";
            // 
            // path_label
            // 
            this.path_label.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.path_label.Location = new System.Drawing.Point(40, 80);
            this.path_label.Name = "path_label";
            this.path_label.Size = new System.Drawing.Size(72, 16);
            this.path_label.TabIndex = 12;
            this.path_label.Text = "Path:";
            // 
            // prologue_button
            // 
            this.prologue_button.Location = new System.Drawing.Point(32, 296);
            this.prologue_button.Name = "prologue_button";
            this.prologue_button.Size = new System.Drawing.Size(208, 32);
            this.prologue_button.TabIndex = 34;
            this.prologue_button.Text = "View/Modify Author Prologue Settings";
            this.prologue_button.Click += new System.EventHandler(this.prologue_button_Click);
            // 
            // libfile_groupbox
            // 
            this.libfile_groupbox.Controls.Add(this.label2);
            this.libfile_groupbox.Controls.Add(this.label1);
            this.libfile_groupbox.Controls.Add(this.allfiles_listbox);
            this.libfile_groupbox.Controls.Add(this.libfiles_listbox);
            this.libfile_groupbox.Location = new System.Drawing.Point(512, 88);
            this.libfile_groupbox.Name = "libfile_groupbox";
            this.libfile_groupbox.Size = new System.Drawing.Size(400, 336);
            this.libfile_groupbox.TabIndex = 34;
            this.libfile_groupbox.TabStop = false;
            this.libfile_groupbox.Text = "Projects Created:";
            // 
            // label2
            // 
            this.label2.Location = new System.Drawing.Point(248, 16);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(104, 16);
            this.label2.TabIndex = 25;
            this.label2.Text = "-- Library Projects --";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(48, 16);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(104, 16);
            this.label1.TabIndex = 24;
            this.label1.Text = "-- All Projects --";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // allfiles_listbox
            // 
            this.allfiles_listbox.HorizontalExtent = 500;
            this.allfiles_listbox.HorizontalScrollbar = true;
            this.allfiles_listbox.Location = new System.Drawing.Point(8, 40);
            this.allfiles_listbox.Name = "allfiles_listbox";
            this.allfiles_listbox.ScrollAlwaysVisible = true;
            this.allfiles_listbox.Size = new System.Drawing.Size(184, 277);
            this.allfiles_listbox.TabIndex = 23;
            // 
            // mainForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.BackColor = System.Drawing.SystemColors.InactiveCaptionText;
            this.ClientSize = new System.Drawing.Size(928, 614);
            this.Controls.Add(this.libfile_groupbox);
            this.Controls.Add(this.projinfo_groupbox);
            this.Controls.Add(this.quit_button);
            this.Controls.Add(this.title_label);
            this.Controls.Add(this.generate_button);
            this.Name = "mainForm";
            this.Text = "CodeGen.exe Ver. 1.0";
            this.Load += new System.EventHandler(this.mainForm_Load);
            this.projinfo_groupbox.ResumeLayout(false);
            this.projtype_groupbox.ResumeLayout(false);
            this.libfile_groupbox.ResumeLayout(false);
            this.ResumeLayout(false);

        }
		#endregion
		protected bool Validate_Input_Selected()
		{
			// Each field needs at least two characters, so a one-letter class name such as "A" is
			// rejected here.
			if( path_textbox.Text.Length > 1 &&
				classname_textbox.Text.Length > 1 &&
				namespace_textbox.Text.Length > 1  &&
				filename_textbox.Text.Length > 1 &&
				module_descr_richTextBox.Text.Length > 1 
			  )
				return true;
			else
			{
				MessageBox.Show("Field names must have at least 2 characters!");
				return false;
			}
		}

		/// <summary>
		/// This function will validate the user input in MainWindow.
		/// </summary>
		/// <param name="text"></param>
		/// <returns></returns>
		protected bool Validate_NamingCoventions(string text)
		{
			// Callers must pass non-empty text, since text[0] is read below; Validate_Form ensures
			// this by running the length check first. For example, "2abc" fails the
			// first-character test, "my.proj" fails at index 2 with the dot message, and
			// "my_proj1" passes.
			if( text.Length > 50 )
			{
				MessageBox.Show("Field names cannot be greater than 50 characters!");
				return false;
			}
			else if (!Char.IsLetter(text, 0) && text[0] != '_')
			{
				MessageBox.Show("Field names must begin with a letter or underscore!");
				return false;
			}
			else
			{
				for(int i = 0; i < text.Length; i ++)
				{
					if(!Char.IsLetterOrDigit(text, i) && text[i] != '_')
					{
						if (text[i] == '.')
							MessageBox.Show("\".\" characters not allowed!  The \".cs\" extension will be generated for file names!");
						else
							MessageBox.Show("Field name can only be composed of letters, digits, and underscore!");

						return false;
					}
					
				}

				return true;
			}
		}

		protected bool Validate_Form()
		{
			// The && chain stops at the first failure, so the user sees one message at a time; the
			// description is only length-checked.
			if ( 
				 Validate_Input_Selected() &&
				 Validate_NamingCoventions(classname_textbox.Text) && 
				 Validate_NamingCoventions(filename_textbox.Text) &&
				 Validate_NamingCoventions(namespace_textbox.Text) 
			   )
				return true;
			else
				return false;
		}
		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new mainForm());
		}

		private void mainForm_Load(object sender, System.EventArgs e)
		{
			// These defaults all pass Validate_Form, so Generate works right after a type is
			// chosen.
			path_textbox.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop);
			classname_textbox.Text = "default_class_name";
			namespace_textbox.Text = "default_namespace";
			module_descr_richTextBox.Text = "This is a default module description";
			filename_textbox.Text = "default_proj";
		}

		private void UpdateForm()
		{

			// Namespace and path are kept so several projects can share them; the list entry uses
			// the trimmed File_Name, and Contains prevents duplicate entries.
			filename_textbox.Text = "";
			classname_textbox.Text = "";
			module_descr_richTextBox.Text = "";

			if (IsLibProj)
				if (!libfiles_listbox.Items.Contains(path_textbox.Text + "\\" + source_builder.File_Name + ".csproj"))
					libfiles_listbox.Items.Add(path_textbox.Text + "\\" + source_builder.File_Name + ".csproj");

			if (!allfiles_listbox.Items.Contains(path_textbox.Text + "\\" + source_builder.File_Name + ".csproj"))
				allfiles_listbox.Items.Add(path_textbox.Text + "\\" + source_builder.File_Name + ".csproj");
		}

		private void generate_button_Click(object sender, System.EventArgs e)
		{
			
			if (Clicked == false)
				MessageBox.Show("You must select a project type from the list");
			else
			{

				if (Validate_Form() == false)
					return;
				
				// Values are trimmed after validation, which has already rejected spaces in the
				// three name fields.
				source_builder.File_Name = filename_textbox.Text.Trim();
				source_builder.Class_Name = classname_textbox.Text.Trim();
				source_builder.Namespace_Name = namespace_textbox.Text.Trim();
				source_builder.Source_Description = module_descr_richTextBox.Text.Trim();
				// If no xml_prologue folder lies within five levels, this becomes
				// "not_foundauthor.xml".
				source_builder.XML_Author_Prologue = (pathfinder.Find_Path(5, 0) + "author.xml");

				// The project file, assembly and root namespace all take the file name, and the
				// class name becomes the Directive, which the console builder puts in place of
				// [[test_stub]].
				project_builder.File_Name = source_builder.File_Name;
				project_builder.Assembly_Name = source_builder.File_Name;
				project_builder.Directive = source_builder.Class_Name;
				project_builder.Root_Name_Space = source_builder.File_Name;

				if (IsLibProj)
				{
			
					if (!library_list_namespace.Contains(source_builder.Namespace_Name))
						library_list_namespace.Add(source_builder.Namespace_Name);
					
					if (!library_list_filename.Contains(source_builder.File_Name))				
						library_list_filename.Add(source_builder.File_Name);
				
					library_list_classname.Add(source_builder.Class_Name);
				}

				// The backslash joins the folder to the file name; the project builder gets the
				// folder with a trailing backslash because it appends file names directly.
				source_builder.Generate_Source_File(path_textbox.Text + "\\" + filename_textbox.Text + ".cs");
				project_builder.Generate_Project_File(path_textbox.Text + "\\");

				// Runs last so that the listed path uses the File_Name just generated.
				UpdateForm();

			}
		}

		private void prologue_button_Click(object sender, System.EventArgs e)
		{
			author_form = new AuthorSettingsForm();
			author_form.Show();
		}

		private void button_path_Click(object sender, System.EventArgs e)
		{
			// A fresh dialog is made on each click; cancelling leaves the path unchanged.
			folderBrowserDialog_path = new FolderBrowserDialog();

			if (folderBrowserDialog_path.ShowDialog() == DialogResult.OK)
				path_textbox.Text = folderBrowserDialog_path.SelectedPath;
		}

		private void quit_button_Click(object sender, System.EventArgs e)
		{
			this.Close();
		}

		private void projtype_combobox_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Every selection replaces both builders, so settings made on a previous builder are
			// not carried over; Find_Path code 1 gives the source template folder and code 2 the
			// project template folder.
			Clicked = true;
			
			if (projtype_combobox.SelectedIndex == 0)
			{
				IsLibProj = false;
				source_builder = new Source_Code_Builder.ConsoleSourceBuilder(pathfinder.Find_Path(5, 1) + "console_template.txt");
				project_builder = new Project_Builder.ConsoleProjectBuilder(pathfinder.Find_Path(5, 2));
			}
			else if (projtype_combobox.SelectedIndex == 1)
			{
				// Only the library type sets IsLibProj, which makes generation record its names
				// and list it among the library projects.
				IsLibProj = true;
				source_builder = new Source_Code_Builder.LibrarySourceBuilder(pathfinder.Find_Path(5, 1) + "library_template.txt");
				project_builder = new Project_Builder.LibraryProjectBuilder(pathfinder.Find_Path(5, 2));
			}
			else if (projtype_combobox.SelectedIndex == 2)
			{
				IsLibProj = false;
				source_builder = new Source_Code_Builder.InterfaceSourceBuilder(pathfinder.Find_Path(5, 1) + "interface_template.txt");
				project_builder = new Project_Builder.InterfaceProjectBuilder(pathfinder.Find_Path(5, 2));
			}
			else if (projtype_combobox.SelectedIndex == 3)
			{
				IsLibProj = false;
				// The Windows builders receive the recorded library lists: class names and
				// namespaces go to the source builder, file names to the project builder.
				source_builder = new Source_Code_Builder.WinformSourceBuilder(pathfinder.Find_Path(5, 1) + "winform_template.txt", library_list_classname, library_list_namespace);
				project_builder = new Project_Builder.WinformProjectBuilder(pathfinder.Find_Path(5, 2), library_list_filename);
			}
		}

        private void button_modify_source_Click(object sender, EventArgs e)
        {
            openFileDialog1 = new OpenFileDialog();

            // The picker opens in the output folder; the chosen file and the saved start directory
            // go to source_viewer.
            openFileDialog1.InitialDirectory = path_textbox.Text;
            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                v_form = new source_viewer(openFileDialog1.FileName, curr_dir);
                v_form.Show();
            }
        }

        private void remove_libs_button_Click(object sender, EventArgs e)
        {

        }
	}

}
