using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("GsaAPI.Tests")]
