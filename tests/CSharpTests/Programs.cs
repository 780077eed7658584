using System;
using System.IO;
using System.Reflection;
using Xunit;

// The programs write to the one console and FileResGen's tests change the working directory.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

static class Programs {
   /// <summary>Runs a program's Main in this process and returns what it wrote to the console.</summary>
   public static string Run(string assembly, string type, params string[] args) {
      TextWriter stdout = Console.Out, stderr = Console.Error;
      var output = new StringWriter();
      Console.SetOut(output);
      Console.SetError(output);
      try {
         Assembly.Load(assembly).GetType(type)
            .GetMethod("Main", BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic)
            .Invoke(null, new object[] { args });
      } finally {
         Console.SetOut(stdout);
         Console.SetError(stderr);
      }
      return output.ToString().Replace("\r\n", "\n");
   }
}
