using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("ObroVia.Tests")]
