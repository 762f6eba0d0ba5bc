Option Strict On
Option Explicit On


<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module LocalizedResources

	Private resourceMan As Global.System.Resources.ResourceManager

	Private resourceCulture As Global.System.Globalization.CultureInfo

End Module
