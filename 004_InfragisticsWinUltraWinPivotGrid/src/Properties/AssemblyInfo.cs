using System.Runtime.CompilerServices;

// The tests reach the internal AppearanceManager.
[assembly: InternalsVisibleTo("PivotGrid.Tests")]
