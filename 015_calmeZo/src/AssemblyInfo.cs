using System.Reflection;


[assembly: AssemblyVersion("2022.5.51.0")]
[assembly: AssemblyFileVersion("2022.5.51.0")]
