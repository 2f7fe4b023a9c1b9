' Holds a lazily created ResourceManager for this assembly, plus a culture value that callers may
' set. The manager's base name is decoded from an encoded string at first use, and the assembly
' searched is the one that contains this module.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Globalization
Imports System.Resources
Imports System.Runtime.CompilerServices

Namespace Properties
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Module Resources2
   Private resourceMan As Global.System.Resources.ResourceManager
   Private resourceCulture As Global.System.Globalization.CultureInfo

   '''=======================================================================
   ''' SHARED PROPERTY ResourceManager  [INTERNAL]
   '''=======================================================================
   ''' <summary>Returns the cached ResourceManager instance used by this class.</summary>
   <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
   Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
      Get
         ' The first access creates the manager, and every later access returns the same cached
         ' instance.
         If Object.ReferenceEquals(resourceMan, Nothing) Then
            resourceMan = New Global.System.Resources.ResourceManager(TextHelpers.DecodeBase64Unicode("TQBlAG0AbwBTAHQAZQBwADYALgBSAGUAcwBvAHUAcgBjAGUAcwA="), GetType(Resources2).Assembly)
         End If
         Return resourceMan
      End Get
   End Property

   '''=======================================================================
   ''' SHARED PROPERTY Culture  [INTERNAL]
   '''=======================================================================
   ''' <summary>Overrides the current thread's CurrentUICulture property for all
   '''    resource lookups using this strongly typed resource class.</summary>
   <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
   Friend Property Culture() As Global.System.Globalization.CultureInfo
      Get
         ' Returns Nothing until a caller assigns a culture.
         Return resourceCulture
      End Get
      Set(ByVal value As Global.System.Globalization.CultureInfo)
         resourceCulture = value
      End Set
   End Property
End Module
End Namespace
