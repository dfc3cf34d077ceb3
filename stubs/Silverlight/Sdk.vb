' Stand-in for the Silverlight SDK's control namespace (xmlns:sdk): its Label is WPF's own Label here.

<Assembly: System.Windows.Markup.XmlnsDefinition("http://schemas.microsoft.com/winfx/2006/xaml/presentation/sdk", "System.Windows.Controls", AssemblyName:="PresentationFramework")>
