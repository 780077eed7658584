/*
 * Tests FileResGen by running its Main in this process through Programs.Run, then checking the
 * console text and the files it leaves behind. The constructor moves each test into a new temp
 * directory and writes two inputs, a.txt and b.bin, which the tests pass by relative name. Dispose
 * returns to the starting directory.
 */
using System;
using System.Collections;
using System.IO;
using System.Resources;
using Xunit;

/// <summary>Each test runs FileResGen in a new empty working directory.</summary>
public class FileResGenTests : IDisposable {
   /// <summary>
   /// The field initializer runs before the constructor body changes the directory, so this holds
   /// the directory to return to.
   /// </summary>
   private readonly string start = Environment.CurrentDirectory;

   public FileResGenTests() {
      Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
      File.WriteAllText("a.txt", "hello");
      File.WriteAllBytes("b.bin", new byte[] { 0, 1, 254, 255 });
   }

   public void Dispose() {
      Environment.CurrentDirectory = start;
   }

   private static string Run(params string[] args) {
      return Programs.Run("FileResGen", "FileResGenApp", args);
   }

   [Fact]
   public void Every_file_becomes_a_resource_of_file0_resx() {
      // With no /out switch, the output is named after the first file (a.txt gives a.resx), and
      // each resource is keyed by its file name with the file's bytes as the value.
      Run("a.txt", "b.bin");
      var resources = new Hashtable();
      using (var reader = new ResXResourceReader("a.resx"))
         foreach (DictionaryEntry entry in reader)
            resources.Add(entry.Key, entry.Value);
      Assert.Equal(2, resources.Count);
      Assert.Equal(File.ReadAllBytes("a.txt"), resources["a.txt"]);
      Assert.Equal(File.ReadAllBytes("b.bin"), resources["b.bin"]);
   }

   [Fact]
   public void Out_names_the_resource_file() {
      Run("/v", "/out:x.resx", "a.txt");
      Assert.True(File.Exists("x.resx"));
      Assert.False(File.Exists("a.resx"));
   }

   /// <summary>
   /// The cases are no arguments, an unknown switch, /out with an empty value, and a value on /v.
   /// Each must print the usage line and must not write a.resx.
   /// </summary>
   [Theory]
   [InlineData]
   [InlineData("/x", "a.txt")]
   [InlineData("/out:", "a.txt")]
   [InlineData("/v:x", "a.txt")]
   public void Arguments_that_do_not_fit_print_the_usage(params string[] args) {
      Assert.Contains("FileResGen   [/v /out:filename] file0 [file1 [ .. filen]]", Run(args));
      Assert.False(File.Exists("a.resx"));
   }

   [Fact]
   public void A_missing_file_is_named() {
      // The path is resolved against the temp working directory, and the message must be the
      // program's whole output.
      Assert.Equal("Can't find file " + Path.GetFullPath("nope.txt") + "\n", Run("a.txt", "nope.txt"));
   }
}
