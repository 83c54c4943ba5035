using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.CodeAnalysis;
using Microsoft.CodeAnalysis.CSharp;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CodeGen.Tests
{
   /// <summary>
   /// Answers the modal dialogs that a click opens, as a user would: reads each message box and
   /// confirms it, picks the queued file in a file dialog, and "Personal" in a folder dialog.
   /// </summary>
   sealed class Dialogs : IDisposable
   {
      public readonly List<string> Messages = new List<string>();
      readonly Queue<string> files;
      readonly HashSet<Form> answered = new HashSet<Form>();
      readonly Timer timer = new Timer { Interval = 100 };
      int ticks;

      public Dialogs(params string[] files)
      {
         this.files = new Queue<string>(files);
         timer.Tick += Answer;
         timer.Start();
      }

      void Answer(object sender, EventArgs e)
      {
         var dialog = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Modal && f.Visible && !answered.Contains(f));
         if (dialog == null)
            return;
         var controls = Ui.All(dialog).ToList();
         if (dialog.GetType().Name == "MessageBoxForm")
            Messages.Add((string)dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(dialog));
         else if (++ticks % 3 != 0)   // a file dialog closed before its file view settles hangs Mono
            return;
         else if (controls.OfType<TreeView>().FirstOrDefault() is TreeView folders)
            folders.SelectedNode = folders.Nodes[0].Nodes.Cast<TreeNode>().First(n => n.Text == "Personal");
         else
            controls.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = files.Dequeue();
         answered.Add(dialog);
         var accept = controls.OfType<Button>().First(b => new[] { "OK", "Yes", "Open", "Save" }.Contains(b.Text));
         dialog.BeginInvoke((Action)accept.PerformClick);
      }

      public void Dispose() => timer.Dispose();
   }

   static class Ui
   {
      public static IEnumerable<Control> All(Control parent)
      {
         foreach (Control c in parent.Controls)
         {
            yield return c;
            foreach (var inner in All(c))
               yield return inner;
         }
      }

      public static T Find<T>(Control form, string name) where T : Control => (T)form.Controls.Find(name, true).Single();

      /// <summary>Clicks the button and returns the messages of the boxes that the click showed.</summary>
      public static List<string> Click(Control form, string button, params string[] files)
      {
         using (var dialogs = new Dialogs(files))
         {
            Find<Button>(form, button).PerformClick();
            Application.DoEvents();
            return dialogs.Messages;
         }
      }

      /// <summary>
      /// A working folder holding a copy of the settings and templates, which Find_Path finds from
      /// there, and an empty folder "out" for the generated files.
      /// </summary>
      public static string NewWorkingFolder()
      {
         var dir = Path.Combine(Path.GetTempPath(), "codegen-" + Guid.NewGuid().ToString("N"));
         foreach (var folder in new[] { "xml_prologue", "source_code_templates", "project_templates" })
         {
            Directory.CreateDirectory(Path.Combine(dir, folder));
            foreach (var file in Directory.GetFiles(Path.Combine(AppContext.BaseDirectory, folder)))
               File.Copy(file, Path.Combine(dir, folder, Path.GetFileName(file)));
         }
         Directory.CreateDirectory(Path.Combine(dir, "out"));
         Environment.CurrentDirectory = dir;
         return dir;
      }

      /// <summary>The errors of compiling the files together as C# into a program or a library.</summary>
      public static IEnumerable<string> CompileErrors(bool program, params string[] files)
      {
         var compilation = CSharpCompilation.Create("generated",
            files.Select(f => CSharpSyntaxTree.ParseText(File.ReadAllText(f))),
            new[] { typeof(object), typeof(Uri), typeof(Form), typeof(System.Drawing.Point) }
               .Select(t => MetadataReference.CreateFromFile(t.Assembly.Location)),
            new CSharpCompilationOptions(program ? OutputKind.WindowsApplication : OutputKind.DynamicallyLinkedLibrary));
         using (var output = new MemoryStream())
            return compilation.Emit(output).Diagnostics.Where(d => d.Severity == DiagnosticSeverity.Error).Select(d => d.ToString()).ToList();
      }
   }
}
