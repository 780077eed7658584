/*
 * Tests the serialize, deserialize-validate and deserialize programs, each run in this process
 * through Programs.Run by assembly and type name. Files written by serialize are read back by
 * deserialize-validate, and one test first adds an element the schema rejects. Another test writes
 * a Manager document by hand for deserialize.
 */
using System.IO;
using Xunit;

public class PersonTests {
   [Fact]
   public void Serialize_writes_Monica_and_deserialize_validate_reads_her_back() {
      string file = Path.GetTempFileName();
      Programs.Run("serialize", "serialize", file);
      Assert.Equal("name: Monica, age: 30\n", Programs.Run("deserialize-validate", "deserialize", file));
   }

   /// <summary>
   /// deserialize-validate and deserialize both load a type named deserialize, each from its own
   /// assembly, and each usage line names that assembly.
   /// </summary>
   [Theory]
   [InlineData("serialize", "serialize")]
   [InlineData("deserialize-validate", "deserialize")]
   [InlineData("deserialize", "deserialize")]
   public void No_file_argument_prints_the_usage_line(string assembly, string type) {
      Assert.Equal("usage: " + assembly + " fileName\n", Programs.Run(assembly, type));
   }

   [Fact]
   public void Deserialize_validate_reports_an_element_the_schema_does_not_allow() {
      string file = Path.GetTempFileName();
      Programs.Run("serialize", "serialize", file);
      // The added element has an empty namespace and sits right after age, and it must produce two
      // error lines.
      File.WriteAllText(file, File.ReadAllText(file).Replace("</age>", "</age><shoe xmlns=\"\">9</shoe>"));
      string[] lines = Programs.Run("deserialize-validate", "deserialize", file).Split('\n');
      Assert.StartsWith("###error: There is an error in XML document (", lines[0]);
      Assert.Equal("###error: The element 'Person' in namespace 'urn:example-org:person' has invalid child element 'shoe'.", lines[1]);
   }

   [Fact]
   public void Deserialize_prints_every_value_of_a_Manager() {
      string file = Path.GetTempFileName();
      // The xsi:type attribute picks Manager, whose extra fields are listed one per line.
      File.WriteAllText(file, "<Person xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xsi:type=\"Manager\" " +
         "xmlns=\"urn:example-org:person\"><name xmlns=\"\">Ann</name><age xmlns=\"\">41</age>" +
         "<id xmlns=\"\">E7</id><salary xmlns=\"\">5000</salary><dept xmlns=\"\">Sales</dept></Person>");
      Assert.Equal("name: Ann\nage: 41\nid: E7\nsalary: 5000\ndept: Sales\n", Programs.Run("deserialize", "deserialize", file));
   }
}
