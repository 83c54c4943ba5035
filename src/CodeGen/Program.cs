/*
 * Returns a greeting stamped with the current time, whatever input is passed.
 */
using System;
using System.Threading.Tasks;
using System.Runtime.CompilerServices;
using CodeGen.Formatters;

using Microsoft.CSharp.RuntimeBinder;
using Microsoft.CodeAnalysis.CSharp;
using Microsoft.CodeAnalysis.Formatting;


namespace CodeGen
{
    public class Diagnostics
    {       
        public async Task<object> Test(dynamic input)
        {
            // DateTime.Now gives local time, turned to text using the current culture's format.
            return "Hello World: " + DateTime.Now;
        }
    }
}
