/// <summary>
/// Writes a hard-coded Person as XML, via XmlSerializer, to the file named by the first
/// command-line argument.
/// </summary>
public class serialize {
    private static void Main(string[] args) {
	if (args.Length < 1)
	    System.Console.WriteLine("usage: serialize fileName");
	else {
	    Person per = new Person();
	    per.name = "Monica";
	    per.age = 30;
	    System.Xml.Serialization.XmlSerializer ser =
		new System.Xml.Serialization.XmlSerializer(typeof(Person));
	    // FileMode.Create replaces any existing file of that name.
	    System.IO.FileStream fs = new System.IO.FileStream(args[0], System.IO.FileMode.Create);
	    ser.Serialize(fs, per);
	    fs.Close();
	}
    }
}
