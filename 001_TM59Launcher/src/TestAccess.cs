using System.Runtime.CompilerServices;

// The tests call the bootstrap's internal build check, quoting and unpacking (the repository's
// GenerateAssemblyInfo=false leaves InternalsVisibleTo items unwritten, hence the attribute here).
[assembly: InternalsVisibleTo("CYDAFEN.Tests")]
