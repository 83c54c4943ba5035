/*
 * Checks the formatter and diagnostics calls directly. It covers that C# text comes back laid out
 * with single spaces, that a non-string argument fails when it is bound, and that Test answers
 * with a greeting followed by the current local time.
 */
using System;
using System.Threading.Tasks;
using CodeGen.Formatters;
using Microsoft.CSharp.RuntimeBinder;
using Xunit;

namespace CodeGen.Tests
{
   public class LibraryCallTests
   {
      [Fact]
      public async Task FormatCode_LaysOutCSharpSource()
      {
         Assert.Equal("class A { void M() { int x = 1; } }", await new GeneralCodeFormatter().FormatCode("class A{void M(){int x=1;}}"));
      }

      [Fact]
      public async Task FormatCode_RefusesWhatIsNotText()
      {
         // An int is expected to be refused at runtime binding with RuntimeBinderException, not
         // formatted.
         await Assert.ThrowsAsync<RuntimeBinderException>(() => new GeneralCodeFormatter().FormatCode(42));
      }

      [Fact]
      public async Task Test_SaysHelloWithTheLocalTime()
      {
         var before = DateTime.Now;
         var answer = (string)await new Diagnostics().Test("anything");
         Assert.StartsWith("Hello World: ", answer);
         var time = DateTime.Parse(answer.Substring("Hello World: ".Length));
         // The lower bound allows one second of slack, since the printed time may drop the
         // fractions of a second that before keeps.
         Assert.InRange(time, before.AddSeconds(-1), DateTime.Now);
      }
   }
}
