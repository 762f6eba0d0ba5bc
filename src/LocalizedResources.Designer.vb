Option Strict On
Option Explicit On


<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"), _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
Friend Module LocalizedResources

	Private resourceMan As Global.System.Resources.ResourceManager

	Private resourceCulture As Global.System.Globalization.CultureInfo

	''' <summary>
	'''   Returns the cached ResourceManager instance used by this class.
	''' </summary>
	<Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
	Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
		Get
			If Object.ReferenceEquals(resourceMan, Nothing) Then
				resourceMan = New Global.System.Resources.ResourceManager("eBook.LocalizedResources", GetType(LocalizedResources).Assembly)
			End If
			Return resourceMan
		End Get
	End Property

	Friend ReadOnly Property ha() As System.Drawing.Bitmap
		Get
			Return CType(ResourceManager.GetObject("ha", resourceCulture), System.Drawing.Bitmap)
		End Get
	End Property

End Module
