// Stand-in for the DevComponents UI suite (DotNetBar): namespaces the parts name in using directives but take no type from.
namespace DevComponents.DotNetBar.Scheduling { internal class NamespaceMarker { } }
namespace DevComponents.DotNetBar.SuperGrid { internal class NamespaceMarker { } }
namespace DevComponents.Schedule.Model { internal class NamespaceMarker { } }
namespace DevComponents.Tree { internal class NamespaceMarker { } }
namespace DevComponents.Editors.Double { internal class NamespaceMarker { } }
namespace DevComponents.Editors.DateTimeAdv { internal class NamespaceMarker { } }
