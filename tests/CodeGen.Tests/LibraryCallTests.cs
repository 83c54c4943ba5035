using System;
using CodeGen.Formatters;
using Microsoft.CSharp.RuntimeBinder;
using Xunit;

namespace CodeGen.Tests
{
   public class LibraryCallTests
   {
      [Fact]
      public void FormatCode_LaysOutCSharpSource()
      {
         Assert.Equal("class A { void M() { int x = 1; } }", new GeneralCodeFormatter().FormatCode("class A{void M(){int x=1;}}").Result);
      }

      [Fact]
      public void FormatCode_RefusesWhatIsNotText()
      {
         var error = Assert.Throws<AggregateException>(() => new GeneralCodeFormatter().FormatCode(42).Result);
         Assert.IsType<RuntimeBinderException>(error.InnerException);
      }

      [Fact]
      public void Test_SaysHelloWithTheLocalTime()
      {
         var before = DateTime.Now;
         var answer = (string)new Diagnostics().Test("anything").Result;
         Assert.StartsWith("Hello World: ", answer);
         var time = DateTime.Parse(answer.Substring("Hello World: ".Length));
         Assert.InRange(time, before.AddSeconds(-1), DateTime.Now);
      }
   }
}
