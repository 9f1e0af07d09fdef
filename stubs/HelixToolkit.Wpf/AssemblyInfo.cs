// Stand-in for the HelixToolkit.Wpf 3D toolkit: maps its XAML namespace URI to this assembly.
using System.Windows.Markup;

[assembly: XmlnsDefinition("http://helix-toolkit.org/wpf", "HelixToolkit.Wpf")]
