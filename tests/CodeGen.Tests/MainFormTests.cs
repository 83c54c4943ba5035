/*
 * Drives the code generator's main window and its author-settings window by clicking their
 * buttons. It then asserts on the files written, the list boxes and the texts of the message boxes
 * that Ui.Click collects. Each test gets a new temporary working folder with copied settings and
 * templates and an empty out folder. The form is shown before any test runs, and Dispose closes
 * every open form before deleting the folder. Tests run one at a time, because the working
 * directory is process-wide.
 */
using System;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using GuiApp;
using project1;
using Xunit;

namespace CodeGen.Tests
{
   /// <summary>The main window's jobs, clicked through as a user does.</summary>
   public class MainFormTests : IDisposable
   {
      /// <summary>
      /// Field initializers run in order, so the working folder already exists, and is the current
      /// directory, when the form on the next field is constructed.
      /// </summary>
      readonly string dir = Ui.NewWorkingFolder();
      readonly string output;
      readonly mainForm form = new mainForm();

      public MainFormTests()
      {
         // NewWorkingFolder has already created this folder empty, so tests can assert it stays
         // empty after a refused generate.
         output = Path.Combine(dir, "out");
         form.Show();
         // Pumps pending messages so the shown form's startup handling has run before any field is
         // read.
         Application.DoEvents();
      }

      public void Dispose()
      {
         // The list is copied first because disposing a form removes it from OpenForms, which
         // would otherwise change during the loop. This also closes any viewer or settings window
         // a test opened.
         foreach (var open in Application.OpenForms.Cast<Form>().ToList())
            open.Dispose();
         Directory.Delete(dir, true);
      }

      /// <summary>
      /// Searches the whole control tree by name; Find throws unless exactly one control matches.
      /// </summary>
      string Text(string name) => Ui.Find<Control>(form, name).Text;

      string Read(string file) => File.ReadAllText(Path.Combine(output, file));

      /// <summary>Fills the fields, and chooses the project type where one is given.</summary>
      void Fill(int type, string file, string name, string space, string description = "A generated module")
      {
         // A negative type leaves the combo box untouched, which is how the missing-project-type
         // refusal is reached.
         if (type >= 0)
            Ui.Find<ComboBox>(form, "projtype_combobox").SelectedIndex = type;
         Ui.Find<Control>(form, "path_textbox").Text = output;
         Ui.Find<Control>(form, "filename_textbox").Text = file;
         Ui.Find<Control>(form, "classname_textbox").Text = name;
         Ui.Find<Control>(form, "namespace_textbox").Text = space;
         Ui.Find<Control>(form, "module_descr_richTextBox").Text = description;
      }

      [Fact]
      public void Starts_WithItsTitleAndDefaultFields()
      {
         Assert.Equal("CodeGen.exe Ver. 1.0", form.Text);
         Assert.Equal("default_class_name", Text("classname_textbox"));
         Assert.Equal("default_namespace", Text("namespace_textbox"));
         Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), Text("path_textbox"));
         Assert.Equal("default_proj", Text("filename_textbox"));
         Assert.Equal("This is a default module description", Text("module_descr_richTextBox"));
      }

      [Theory]
      [InlineData(0, "class Tool", false)]
      [InlineData(1, "public class Tool", true)]
      [InlineData(2, "public interface Tool", false)]
      public void Generate_WritesTheProject(int type, string declaration, bool library)
      {
         Fill(type, "Tool", "Tool", "Tools");
         Assert.Empty(Ui.Click(form, "generate_button"));

         var source = Read("Tool.cs");
         // The header is 75 slashes, a space and CRLF, then the filename line. For file Tool and
         // the default description that line is "// Filename:\tTool -- A generated module// ",
         // with no space before the closing slashes.
         Assert.StartsWith(new string('/', 75) + " \r\n// Filename:\tTool -- A generated module// \r\n", source);
         Assert.Contains("namespace Tools", source);
         Assert.Contains(declaration, source);
         var project = Read("Tool.csproj");
         Assert.Contains("AssemblyName = \"Tool\"", project);
         Assert.Contains("RelPath = \"Tool.cs\"", project);
         // Fails if any "[[" text from the templates survives in either generated file.
         Assert.DoesNotContain("[[", source + project);
         Assert.True(File.Exists(Path.Combine(output, "AssemblyInfo.cs")));
         // Only the first project type writes an icon.
         Assert.Equal(type == 0, File.Exists(Path.Combine(output, "App.ico")));
         // Type 0 must compile as a Windows program; types 1 and 2 compile as a library.
         Assert.Empty(Ui.CompileErrors(type == 0, Path.Combine(output, "Tool.cs"), Path.Combine(output, "AssemblyInfo.cs")));

         // Built with a literal backslash rather than Path.Combine, to match the entry the form
         // adds.
         var listed = output + "\\Tool.csproj";
         Assert.Equal(new object[] { listed }, Ui.Find<ListBox>(form, "allfiles_listbox").Items.Cast<object>());
         // Only type 1 is also listed among the libraries, so later Windows projects can pick it
         // up.
         Assert.Equal(library, Ui.Find<ListBox>(form, "libfiles_listbox").Items.Contains(listed));
         // The concatenation is empty only if all three fields were cleared after a successful
         // generate.
         Assert.Equal("", Text("filename_textbox") + Text("classname_textbox") + Text("module_descr_richTextBox"));
      }

      [Fact]
      public void Generate_Windows_UsesTheLibrariesGeneratedBeforeIt()
      {
         // Two type 1 libraries are generated first, so the type 3 project below finds them in the
         // library list.
         Fill(1, "Parse", "Parser", "Parsing");
         Ui.Click(form, "generate_button");
         Fill(1, "Print", "Printer", "Printing");
         Ui.Click(form, "generate_button");
         Fill(3, "Shell", "MainWindow", "Shells");
         Assert.Empty(Ui.Click(form, "generate_button"));

         var source = Read("Shell.cs");
         // Each library gets a using line for its namespace, plus a field named after its class
         // with "1" appended, constructed with new.
         foreach (var line in new[] { "using Parsing;", "using Printing;", "private Parser Parser1;", "private Printer Printer1;", "Parser1 = new Parser();", "Printer1 = new Printer();" })
            Assert.Contains(line, source);
         var project = Read("Shell.csproj");
         Assert.Contains("RelPath = \"Parse.cs\"", project);
         Assert.Contains("RelPath = \"Print.cs\"", project);
         Assert.DoesNotContain("[[", source + project);
         Assert.True(File.Exists(Path.Combine(output, "Shell.resx")));
         // The shell and both libraries must compile together as one Windows program.
         Assert.Empty(Ui.CompileErrors(true, new[] { "Shell.cs", "Parse.cs", "Print.cs", "AssemblyInfo.cs" }.Select(f => Path.Combine(output, f)).ToArray()));
      }

      [Theory]
      [InlineData(-1, "Tool", "You must select a project type from the list")]
      [InlineData(0, "T", "Field names must have at least 2 characters!")]
      [InlineData(0, "abcdefghijabcdefghijabcdefghijabcdefghijabcdefghijk", "Field names cannot be greater than 50 characters!")]
      [InlineData(0, "1Tool", "Field names must begin with a letter or underscore!")]
      [InlineData(0, "Tool.cs", "\".\" characters not allowed!  The \".cs\" extension will be generated for file names!")]
      [InlineData(0, "Tool-1", "Field name can only be composed of letters, digits, and underscore!")]
      public void Generate_RefusesABadForm(int type, string file, string message)
      {
         Fill(type, file, "Tool", "Tools");
         Assert.Equal(new[] { message }, Ui.Click(form, "generate_button"));
         // A refused form must not write anything into the output folder.
         Assert.Empty(Directory.GetFileSystemEntries(output));
      }

      [Fact]
      public void Generate_WrapsALongDescriptionWithoutLosingCharacters()
      {
         // 200 digits, long enough to force the description onto several header lines.
         var description = string.Concat(Enumerable.Repeat("0123456789", 20));
         Fill(0, "Tool", "Tool", "Tools", description);
         Ui.Click(form, "generate_button");
         var source = Read("Tool.cs");
         Assert.Contains(" // \r\n//  ", source);
         // Removing each wrapped line ending together with the next line's leading slashes and
         // spaces rejoins the pieces, proving that no digit was dropped at a break.
         Assert.Contains(description, Regex.Replace(source, @" // \r\n// +", ""));
      }

      [Fact]
      public void PathChoosesTheFolder_AndQuitCloses()
      {
         // The folder dialog is answered by choosing Personal, so that folder's path must end up
         // in the path field.
         Assert.Empty(Ui.Click(form, "button_path"));
         Assert.Equal(Environment.GetFolderPath(Environment.SpecialFolder.Personal), Text("path_textbox"));
         Ui.Click(form, "quit_button");
         Assert.True(form.IsDisposed);
      }

      [Fact]
      public void ModifySource_WritesTheEditBackWhenTheViewerCloses()
      {
         var file = Path.Combine(output, "Edit.cs");
         File.WriteAllText(file, "class Edit {}");
         // Type -1 is used because modifying a source is expected to work without choosing a
         // project type.
         Fill(-1, "Edit", "Edit", "Edit");
         // The file path is queued for the open-file dialog that this button shows.
         Ui.Click(form, "button_modify_source", file);

         var viewer = Application.OpenForms.OfType<source_viewer>().Single();
         var text = Ui.Find<TextBox>(viewer, "textBox1");
         Assert.Equal("class Edit {}", text.Text);
         text.Text = "class Edited {}";
         // The path is queued again for any file dialog that closing the viewer opens.
         Ui.Click(viewer, "button1", file);
         Assert.Equal("class Edited {}", File.ReadAllText(file));
         // The edit must leave the process's current directory at the working folder, where the
         // settings and templates are found.
         Assert.Equal(dir, Environment.CurrentDirectory);
      }

      // The author prologue settings screen.

      string AuthorFile => Path.Combine(dir, "xml_prologue", "author.xml");

      AuthorSettingsForm OpenSettings()
      {
         // Single requires exactly one settings window to be open after the click.
         Ui.Click(form, "prologue_button");
         return Application.OpenForms.OfType<AuthorSettingsForm>().Single();
      }

      void Enter(Form settings, string name, string phone, string email)
      {
         // The info text carries surrounding spaces, so the trimming test can show they are
         // removed before the value is used.
         foreach (var field in new[] { ("name_textbox", name), ("phone_textbox", phone), ("email_textbox", email), ("info_richtextbox", " Tools team "), ("plat_textbox", "Mono"), ("lang_textbox", "C#") })
            Ui.Find<Control>(settings, field.Item1).Text = field.Item2;
      }

      [Fact]
      public void AuthorSettings_ShowsTheSavedAuthor()
      {
         // Replaces the copied author.xml with known values for the window to load.
         File.WriteAllText(AuthorFile, "<?xml version=\"1.0\"?><AuthorSettings><name>Ann Lee</name><phone>555-0100</phone><email>ann@example.com</email><info>Tools team</info><plat>Mono</plat><lang>C#</lang></AuthorSettings>");
         var settings = OpenSettings();
         var shown = new[] { "name_textbox", "phone_textbox", "email_textbox", "info_richtextbox", "plat_textbox", "lang_textbox" }.Select(f => Ui.Find<Control>(settings, f).Text);
         Assert.Equal(new[] { "Ann Lee", "555-0100", "ann@example.com", "Tools team", "Mono", "C#" }, shown);
      }

      [Theory]
      [InlineData("", "555-0100", "ann@example.com", "All fields must have specifed values")]
      [InlineData("Ann Lee", "555-0100 x2", "ann@example.com", "Bad Phone Number Format")]
      [InlineData("Ann Lee", "555-0100", "ann.example.com", "Bad Email Address Format")]
      public void AuthorSettings_SaveRefusesBadValues(string name, string phone, string email, string message)
      {
         // The file is read first so that a refused save can be shown to leave it byte-for-byte
         // unchanged.
         var before = File.ReadAllText(AuthorFile);
         var settings = OpenSettings();
         Enter(settings, name, phone, email);
         Assert.Equal(new[] { message }, Ui.Click(settings, "save_button"));
         Assert.Equal(before, File.ReadAllText(AuthorFile));
      }

      [Fact]
      public void AuthorSettings_SavedTrimmedAndHeadingTheNextSource()
      {
         var settings = OpenSettings();
         // The name and email are padded with spaces, and the phone uses a parenthesized format
         // that must still pass validation.
         Enter(settings, "  Ann Lee ", "(555) 010-0100", "ann@example.com ");
         Assert.Equal(new[] { "Author Content Saved!" }, Ui.Click(settings, "save_button"));

         Fill(0, "Tool", "Tool", "Tools");
         Ui.Click(form, "generate_button");
         var source = Read("Tool.cs");
         Assert.Contains("// Language:\tC#", source);
         Assert.Contains("// Platform:\tMono", source);
         // Name and info appear trimmed and joined by ", " on the author line; the phone and email
         // follow on the next line, after a tab and eight spaces.
         Assert.Contains("// Author  :\tAnn Lee, Tools team", source);
         Assert.Contains("\t        (555) 010-0100, ann@example.com\r\n", source);
      }
   }
}
