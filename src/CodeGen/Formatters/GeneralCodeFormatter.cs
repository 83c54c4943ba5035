/*
 * Parses C# source text into a Roslyn syntax tree and returns it reformatted under default
 * workspace formatting options.
 */
using System.Threading.Tasks;
using System.Runtime.CompilerServices;
using CodeGen.Formatters;

using Microsoft.CSharp.RuntimeBinder;
using Microsoft.CodeAnalysis.CSharp;
using Microsoft.CodeAnalysis.Formatting;

namespace CodeGen.Formatters
{
    public class GeneralCodeFormatter
    {
        public async Task<object> FormatCode(dynamic code)
        {
            // Since code is dynamic, the overload is bound at run time, and a non-string argument
            // throws RuntimeBinderException there.
            var codeTree = SyntaxFactory.ParseCompilationUnit(code);
            var workspace = new Microsoft.CodeAnalysis.AdhocWorkspace();
            var formattedCode = Formatter.Format(codeTree, workspace);
            return formattedCode.ToFullString();
        }
    }
}
