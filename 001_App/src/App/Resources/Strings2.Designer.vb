Option Strict Off
Option Explicit On

Namespace App.Resources
<Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
Friend Class Strings2
    
    Private Shared resourceMan As Global.System.Resources.ResourceManager
    
    Private Shared resourceCulture As Global.System.Globalization.CultureInfo
    
    Friend Sub New()
        MyBase.New
    End Sub
    
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager(TextHelpers.DecodeBase64Unicode("TQBlAG0AbwBTAHQAZQBwADYALgBMAGEAbgBnAFIAZQBzAA=="), GetType(Strings2).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    Friend Shared ReadOnly Property Text001() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("UwB0AG8AcAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text002() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QQBiAGIAcgBlAGMAaABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text003() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QQBiAGYAcgBhAGcAZQA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text004() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QQBkAG0AaQBuAGkAcwB0AHIAYQB0AG8AcgByAGUAYwBoAHQAZQA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text005() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QQBlAG4AZABlAHIAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text006() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QQBrAHQAaQB2AGkAZQByAGUAbgBTAGkAZQBEAGkAZQBzAGUAVgBlAHIAcwBpAG8AbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text007() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text008() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QQB1AGYAcgB1AGYAZQByAHQAeQBwAGUA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text009() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QQB1AGYAVABlAHMAdABMAGUAcgBuAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text010() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGEAcgBiAGUAaQB0AGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text011() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text012() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text013() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text014() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBBAGsAdABpAHYAaQBlAHIAZQBuAEQAZQByAEsAYQByAHQAZQBuAEkAcwB0AEUAaQBuAEYAZQBoAGwAZQByAEEAdQBmAGcAZQB0AHIAZQB0AGUAbgAwAEIAaQB0AHQAZQBWAGUAcgBzAHUAYwBoAGUAbgBTAGkAZQBFAHMARQByAG4AZQB1AHQA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text015() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBBAG4AbABlAGcAZQBuAEQAZQByAEwAZQBrAHQAaQBvAG4AMABJAHMAdABFAGkAbgBGAGUAaABsAGUAcgBBAHUAZgBnAGUAdAByAGUAdABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text016() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBBAG4AbABlAGcAZQBuAEQAZQByAFYAZQByAHQAYQB1AHMAYwBoAHQAZQBuAEsAYQByAHQAZQBuAEkAcwB0AEUAaQBuAEYAZQBoAGwAZQByAEEAdQBmAGcAZQB0AHIAZQB0AGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text017() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text018() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text019() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBFAHIAcwB0AGUAbABsAGUAbgBEAGUAcwBPAHIAZABuAGUAcgBzADAASQBzAHQARQBpAG4ARgBlAGgAbABlAHIAQQB1AGYAZwBlAHQAcgBlAHQAZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text020() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBFAHIAcwB0AGUAbABsAGUAbgBFAGkAbgBlAHMATwByAGQAbgBlAHIAcwBJAHMAdABFAGkAbgBGAGUAaABsAGUAcgBBAHUAZgBnAGUAdAByAGUAdABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text021() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBFAHIAegBlAHUAZwBlAG4ARABlAHIARABhAHQAZQBpADAASQBzAHQARQBpAG4ARgBlAGgAbABlAHIAQQB1AGYAZwBlAHQAcgBlAHQAZQBuAEIAaQB0AHQAZQBLAG8AbgB0AHIAbwBsAGwAaQBlAHIAZQBuAFMAaQBlAEQAaQBlAFoAdQBnAHIAaQBmAGYAcwByAGUAYwBoAHQAZQBWAG8AbQBBAHIAYgBlAGkAdABzAG8AcgBkAG4AZQByAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text022() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text023() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text024() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBFAHgAcABvAHIAdABpAGUAcgBlAG4ARABlAHIATABlAHIAbgBrAGEAcgB0AGUAbgBJAHMAdABFAGkAbgBGAGUAaABsAGUAcgBBAHUAZgBnAGUAdAByAGUAdABlAG4AQgBpAHQAdABlAFYAZQByAHMAdQBjAGgAZQBuAFMAaQBlAEUAcwBFAHIAbgBlAHUAdAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text025() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBJAG0AcABvAHIAdABpAGUAcgBlAG4ARABlAHIASwBhAHIAdABlAG4ASQBzAHQARQBpAG4ARgBlAGgAbABlAHIAQQB1AGYAZwBlAHQAcgBlAHQAZQBuAEIAaQB0AHQAZQBTAHQAZQBsAGwAZQBuAFMAaQBlAFMAaQBjAGgAZQByAEQAYQBzAHMARQBzAFMAaQBjAGgAVQBtAEUAaQBuAGUARwB1AGUAbAB0AGkAZwBlAEQAYQB0AGUAbgBiAGEAbgBrAEgAYQBuAGQAZQBsAHQAVQBuAGQAVgBlAHIAcwB1AGMAaABlAG4ARQBzAEUAcgBuAGUAdQB0AA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text026() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text027() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text028() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text029() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBMAG8AZQBzAGMAaABlAG4ARABlAHIATABlAGsAdABpAG8AbgBJAHMAdABFAGkAbgBGAGUAaABsAGUAcgBBAHUAZgBnAGUAdAByAGUAdABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text030() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text031() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBTAHAAZQBpAGMAaABlAHIAbgBEAGUAcgBMAGUAcgBuAGsAYQByAHQAZQBJAHMAdABFAGkAbgBGAGUAaABsAGUAcgBBAHUAZgBnAGUAdAByAGUAdABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text032() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBTAHAAZQBpAGMAaABlAHIAbgBEAGUAcgBTAGMAaAByAGkAZgB0AGEAcgB0AEkAcwB0AEUAaQBuAEYAZQBoAGwAZQByAEEAdQBmAGcAZQB0AHIAZQB0AGUAbgBCAGkAdAB0AGUAVgBlAHIAcwB1AGMAaABlAG4AUwBpAGUARQBzAEUAcgBuAGUAdQB0AA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text033() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBVAG0AYgBlAG4AZQBuAG4AZQBuAEQAZQByAEwAZQBrAHQAaQBvAG4ASQBzAHQARQBpAG4ARgBlAGgAbABlAHIAQQB1AGYAZwBlAHQAcgBlAHQAZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text034() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBVAG0AYgBlAG4AZQBuAG4AZQBuAEQAZQBzAEYAYQBjAGgAZQBzAEkAcwB0AEUAaQBuAEYAZQBoAGwAZQByAEEAdQBmAGcAZQB0AHIAZQB0AGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text035() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text036() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBlAGkAbQBaAHUAZwByAGkAZgBmAEEAdQBmAEQAaQBlAEQAYQB0AGUAbgBiAGEAbgBrAEkAcwB0AEUAaQBuAEYAZQBoAGwAZQByAEEAdQBmAGcAZQB0AHIAZQB0AGUAbgBCAGkAdAB0AGUAVgBlAHIAcwB1AGMAaABlAG4AUwBpAGUARQBzAEUAcgBuAGUAdQB0AA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text037() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text038() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlAEUAaQBuAGUATABlAGsAdABpAG8AbgBBAHUAcwB3AGEAZQBoAGwAZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text039() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text040() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text041() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text042() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text043() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text044() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text045() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text046() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text047() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlAE0AZQBsAGQAZQBuAFMAaQBlAFMAaQBjAGgAQgBlAGkASQBoAHIAZQBtAEEAZABtAGkAbgBpAHMAdAByAGEAdABvAHIAVQBtAEQAaQBlAEUAcgBmAG8AcgBkAGUAcgBsAGkAYwBoAGUAbgBSAGUAYwBoAHQAZQBaAHUARQByAGgAYQBsAHQAZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text048() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text049() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgBpAHQAdABlAFcAYQByAHQAZQBuADAATABhAGQAZQBuAEQAZQByAEwAZQByAG4AawBhAHIAdABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text050() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text051() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("QgByAGEAdgBvAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text052() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text053() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RABlAG4AVABvAG4AVwBpAHIAawBsAGkAYwBoAEUAbgB0AGYAZQByAG4AZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text054() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RABlAHIATwByAGQAbgBlAHIAMABLAG8AbgBuAHQAZQBOAGkAYwBoAHQARwBlAGYAdQBuAGQAZQBuAFcAZQByAGQAZQBuAEIAaQB0AHQAZQBLAG8AcgByAGkAZwBpAGUAcgBlAG4AUwBpAGUARABpAGUAUABmAGEAZABhAG4AZwBhAGIAZQBVAG4AZABWAGUAcgBzAHUAYwBoAGUAbgBFAHMARQByAG4AZQB1AHQA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text055() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RABpAGUAQQBlAG4AZABlAHIAdQBuAGcAZQBuAFcAdQByAGQAZQBuAE4AaQBjAGgAdABPAHIAZABuAHUAbgBnAHMAZwBlAG0AYQBlAHMAcwBVAGUAYgBlAHIAbgBvAG0AbQBlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text056() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RABpAGUARABhAHQAZQBpADAASwBvAG4AbgB0AGUATgBpAGMAaAB0AEcAZQBmAHUAbgBkAGUAbgBXAGUAcgBkAGUAbgBCAGkAdAB0AGUASwBvAG4AdAByAG8AbABsAGkAZQByAGUAbgBTAGkAZQBEAGUAbgBQAGYAYQBkAFUAbgBkAFYAZQByAHMAdQBjAGgAZQBuAEUAcwBFAHIAbgBlAHUAdAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text057() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RABpAGUATgBlAHQAegB3AGUAcgBrAHYAZQByAGIAaQBuAGQAdQBuAGcAWgB1AHIARABhAHQAZQBuAGIAYQBuAGsASQBzAHQAVQBuAHQAZQByAGIAcgBvAGMAaABlAG4AQgBpAHQAdABlAFMAdABlAGwAbABlAG4AUwBpAGUARQBpAG4AZQBGAHUAbgBrAHQAaQBvAG4AaQBlAHIAZQBuAGQAZQBWAGUAcgBiAGkAbgBkAHUAbgBnAFoAdQBtAEQAYQB0AGUAbgBiAGEAbgBrAE8AcgBkAG4AZQByAEgAZQByAFUAbgBkAFYAZQByAHMAdQBjAGgAZQBuAEUAcwBFAHIAbgBlAHUAdAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text058() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RABpAGUAcwBlAHMARgBvAHIAbQBhAHQARABlAHIARABhAHQAZQBuAGIAYQBuAGsAVwBpAHIAZABWAG8AbgBNAGUAbQBvAFMAdABlAHAANgBOAGkAYwBoAHQAVQBuAHQAZQByAHMAdAB1AGUAdAB6AHQA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text059() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AZQBFAHIAZgBvAHIAZABlAHIAbABpAGMAaABlAFAAcgBvAGcAcgBhAG0AbQBkAGEAdABlAGkASwBvAG4AbgB0AGUATgBpAGMAaAB0AEcAZQBmAHUAbgBkAGUAbgBXAGUAcgBkAGUAbgBCAGkAdAB0AGUASwBvAG4AdAByAG8AbABsAGkAZQByAGUAbgBTAGkAZQBEAGUAbgBQAGYAYQBkAFUAbgBkAFYAZQByAHMAdQBjAGgAZQBuAEUAcwBFAHIAbgBlAHUAdAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text060() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AZQBLAGEAcgB0AGUATQBpAHQARABlAG0AcwBlAGwAYgBlAG4ASQBuAGgAYQBsAHQARQB4AGkAcwB0AGkAZQByAHQAQgBlAHIAZQBpAHQAcwBBAGwAcwBWAGUAcgB0AGEAdQBzAGMAaAB0AGUASwBhAHIAdABlAEkAbgBEAGkAZQBzAGUAcgBMAGUAawB0AGkAbwBuADAAVwBvAGwAbABlAG4AUwBpAGUARABpAGUAVgBlAHIAdABhAHUAcwBjAGgAdABlAEsAYQByAHQAZQBUAHIAbwB0AHoAZABlAG0ASQBuAEQAaQBlAFMAYQBtAG0AbAB1AG4AZwBBAHUAZgBuAGUAaABtAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text061() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AZQBLAGEAcgB0AGUATQBpAHQARABlAG0AcwBlAGwAYgBlAG4ASQBuAGgAYQBsAHQARQB4AGkAcwB0AGkAZQByAHQAQgBlAHIAZQBpAHQAcwBJAG4ARABpAGUAcwBlAHIATABlAGsAdABpAG8AbgAwAFcAbwBsAGwAZQBuAFMAaQBlAEQAaQBlAHMAZQBLAGEAcgB0AGUASgBlAGQAbwBjAGgASQBuAFYAZQByAHQAYQB1AHMAYwBoAHQAZQByAEYAbwByAG0AQQBuAGwAZQBnAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text062() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AZQBLAGEAcgB0AGUATQBpAHQARABlAG0AcwBlAGwAYgBlAG4ASQBuAGgAYQBsAHQARQB4AGkAcwB0AGkAZQByAHQAQgBlAHIAZQBpAHQAcwBJAG4ARABpAGUAcwBlAHIATABlAGsAdABpAG8AbgAwAFcAbwBsAGwAZQBuAFMAaQBlAEQAaQBlAHMAZQBLAGEAcgB0AGUAVAByAG8AdAB6AGQAZQBtAEkAbgBEAGkAZQBTAGEAbQBtAGwAdQBuAGcAQQB1AGYAbgBlAGgAbQBlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text063() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AZQBLAGEAcgB0AGUATQBpAHQARABlAG0AcwBlAGwAYgBlAG4ASQBuAGgAYQBsAHQARQB4AGkAcwB0AGkAZQByAHQAQgBlAHIAZQBpAHQAcwBJAG4ARABpAGUAcwBlAHIATABlAGsAdABpAG8AbgBJAGQAZQBuAHQAaQBzAGMAaABlAEsAYQByAHQAZQBuAEQAdQBlAHIAZgBlAG4ATgBpAGMAaAB0AEEAbgBnAGUAbABlAGcAdABXAGUAcgBkAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text064() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AZQBMAGUAawB0AGkAbwBuAEEAdQBzAHcAYQBoAGwAZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text065() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AZQBMAGUAawB0AGkAbwBuAE0AaQB0AEQAZQBtAEEAbgBnAGUAZwBlAGIAZQBuAGUAbgBOAGEAbQBlAG4ARQB4AGkAcwB0AGkAZQByAHQAQgBlAHIAZQBpAHQAcwA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text066() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AZQBUAGEAcwB0AGUARABhAHIAZgBOAHUAcgBFAGkAbgBtAGEAbABCAGUAbABlAGcAdABXAGUAcgBkAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text067() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4ARgBhAGMAaABBAHUAcwB3AGEAaABsAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text068() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4ARgBhAGMAaABNAGkAdABEAGUAbQBBAG4AZwBlAGcAZQBiAGUAbgBlAG4ATgBhAG0AZQBuAEUAeABpAHMAdABpAGUAcgB0AEIAZQByAGUAaQB0AHMA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text069() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text070() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBpAG4AegBlAGwAbgBlAFYAZQByAGwAYQBnAHMAaQBuAGgAYQBsAHQAZQBLAG8AZQBuAG4AZQBuAE4AaQBjAGgAdABHAGUAbABvAGUAcwBjAGgAdABXAGUAcgBkAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text071() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBzAFcAZQByAGQAZQBuAEEAbABsAGUAUwBpAGMAaABJAG4ARABlAG0ARgBhAGMAaABCAGUAZgBpAG4AZABsAGkAYwBoAGUAbgBLAGEAcgB0AGUAbgBFAGIAZQBuAGYAYQBsAGwAcwBHAGUAbABvAGUAcwBjAGgAdAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text072() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBzAFcAZQByAGQAZQBuAEEAbABsAGUAUwBpAGMAaABJAG4ARABlAHIATABlAGsAdABpAG8AbgBCAGUAZgBpAG4AZABsAGkAYwBoAGUAbgBLAGEAcgB0AGUAbgBHAGUAbABvAGUAcwBjAGgAdAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text073() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text074() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RQBzAFcAdQByAGQAZQBuADAAVgBvAG4AMQBLAGEAcgB0AGUAbgBHAGUAbABvAGUAcwBjAGgAdAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text075() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RgBhAGMAaAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text076() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text077() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text078() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text079() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text080() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text081() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text082() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text083() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text084() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RgBlAGgAbABlAHIAQgBlAGkAbQBMAGEAZABlAG4ARABlAHIATABlAHIAbgBrAGEAcgB0AGUAbgAwAEUAcgBuAGUAdQB0AEwAYQBkAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text085() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text086() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text087() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text088() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text089() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text090() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text091() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text092() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text093() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RgByAGUAZQBWAGUAcgBzAGkAbwBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text094() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RgB1AGUAcgBFAGkAbgBlAFAAcgB1AGUAZgB1AG4AZwBMAGUAcgBuAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text095() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RwBlAHMAYwBoAHUAZQB0AHoAdABlAHIASQBuAGgAYQBsAHQA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text096() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("RwByAGEAdAB1AGwAYQB0AGkAbwBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text097() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("SABhAGwAdAA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text098() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("SQBkAGUAbgB0AGkAcwBjAGgAZQBtAEkAbgBoAGEAbAB0AEUAeABpAHMAdABpAGUAcgB0AEIAZQByAGUAaQB0AHMASQBuAEQAaQBlAHMAZQByAEwAZQBrAHQAaQBvAG4ARwByAG8AcwBzAEsAbABlAGkAbgBzAGMAaAByAGUAaQBiAHUAbgBnAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text099() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("SQBuAEQAZQByAEQAZQBtAG8AdgBlAHIAcwBpAG8AbgBLAG8AZQBuAG4AZQBuAE0AYQB4AGkAbQBhAGwAMABBAG4AZwBlAGwAZQBnAHQAVwBlAHIAZABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text100() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("SQBuAEQAZQByAEYAcgBlAGUAVgBlAHIAcwBpAG8AbgBLAGEAbgBuAEwAZQBpAGQAZQByAE4AdQByAEUAaQBuAGUAQgBlAHMAYwBoAHIAYQBlAG4AawB0AGUAQQBuAHoAYQBoAGwAVgBvAG4ASwBhAHIAdABlAG4ARQByAHMAdABlAGwAbAB0AFcAZQByAGQAZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text101() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("SQBuAEQAZQByAEYAcgBlAGUAVgBlAHIAcwBpAG8AbgBLAG8AZQBuAG4AZQBuAE4AaQBjAGgAdABNAGUAaAByAEEAbABzADAARgBhAGUAYwBoAGUAcgBBAG4AZwBlAGwAZQBnAHQAVwBlAHIAZABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text102() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("SQBuAEQAZQByAEYAcgBlAGUAVgBlAHIAcwBpAG8AbgBLAG8AZQBuAG4AZQBuAE4AaQBjAGgAdABNAGUAaAByAEEAbABzADAATABlAGsAdABpAG8AbgBlAG4AQQBuAGcAZQBsAGUAZwB0AFcAZQByAGQAZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text103() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("SQBuAHQAZQByAG4AZQByAEYAZQBoAGwAZQByAEIAaQB0AHQAZQBOAGUAdQBMAGEAZABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text104() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text105() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text106() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text107() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text108() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text109() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text110() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("SwBlAGkAbgBUAG8AbgBWAG8AcgBoAGEAbgBkAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text111() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text112() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("TABlAGsAdABpAG8AbgBBAGUAbgBkAGUAcgBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text113() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text114() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text115() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("TABlAHIAbgBrAGEAcgB0AGUA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text116() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("TABlAHIAbgBrAGEAcgB0AGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text117() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text118() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("TABlAHYAZQBsADAA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text119() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text120() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text121() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("TQBhAHIAawBpAGUAcgB0ADAA"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text122() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text123() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text124() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("UABhAHUAcwBlAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text125() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text126() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text127() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("UwBpAGUASABhAGIAZQBuAEQAaQBlAHMAZQBMAGUAawB0AGkAbwBuAEUAcgBmAG8AbABnAHIAZQBpAGMAaABXAGkAZQBkAGUAcgBoAG8AbAB0AEUAcwBTAHQAZQBoAGUAbgBLAGUAaQBuAGUAVwBlAGkAdABlAHIAZQBuAEwAZQByAG4AZQBpAG4AaABlAGkAdABlAG4ATQBlAGgAcgBaAHUAcgBBAGIAZgByAGEAZwBlAEEAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text128() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("UwBpAGUASABhAGIAZQBuAEQAaQBlAHMAZQBMAGUAawB0AGkAbwBuAEUAcgBmAG8AbABnAHIAZQBpAGMAaABXAGkAZQBkAGUAcgBoAG8AbAB0AEUAcwBTAHQAZQBoAGUAbgBOAG8AYwBoAFcAZQBpAHQAZQByAGUATABlAHIAbgBlAGkAbgBoAGUAaQB0AGUAbgBaAHUAcgBBAGIAZgByAGEAZwBlAEEAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text129() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("UwBpAGUASABhAGIAZQBuAEQAaQBlAHMAZQBMAGUAawB0AGkAbwBuAEUAcgBmAG8AbABnAHIAZQBpAGMAaABXAGkAZQBkAGUAcgBoAG8AbAB0AEsAZQBoAHIAZQBuAFMAaQBlAFoAdQByAEEAdQBzAHcAYQBoAGwAWgB1AHIAdQBlAGMAawBVAG0AVwBlAGkAdABlAHIAZQBMAGUAcgBuAGUAaQBuAGgAZQBpAHQAZQBuAEEAdQBzAEEAbgBkAGUAcgBlAG4ATABlAGsAdABpAG8AbgBlAG4AWgB1AFcAaQBlAGQAZQByAGgAbwBsAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text130() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text131() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text132() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text133() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("VABvAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text134() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text135() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text136() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text137() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("VgBvAHIAaABhAG4AZABlAG4AZQBLAGEAcgB0AGUAbgAwAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text138() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text139() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text140() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text141() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text142() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text143() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("VwBvAGwAbABlAG4AUwBpAGUAVwBpAHIAawBsAGkAYwBoAEEAbABsAGUATQBhAHIAawBpAGUAcgB0AGUAbgBMAGUAcgBuAGsAYQByAHQAZQBuAEwAbwBlAHMAYwBoAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text144() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("VwBvAGwAbABlAG4AUwBpAGUAVwBpAHIAawBsAGkAYwBoAEQAZQBuAEwAZQB2AGUAbABBAGwAbABlAHIATQBhAHIAawBpAGUAcgB0AGUAbgBMAGUAcgBuAGsAYQByAHQAZQBuAFYAZQByAHMAYwBoAGkAZQBiAGUAbgA="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text145() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text146() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text147() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text148() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("WgB1AHIARgByAGEAZwBlAE0AdQBzAHMARQBuAHQAdwBlAGQAZQByAEUAaQBuAFQAZQB4AHQARQBpAG4AQgBpAGwAZABPAGQAZQByAEUAaQBuAGUAUwBwAHIAYQBjAGgAYQB1AGYAegBlAGkAYwBoAG4AdQBuAGcASABpAG4AegB1AGcAZQBmAHUAZQBnAHQAVwBlAHIAZABlAG4A"), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text149() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode("WgB1AHIATABvAGUAcwB1AG4AZwBNAHUAcwBzAEUAbgB0AHcAZQBkAGUAcgBFAGkAbgBUAGUAeAB0AEUAaQBuAEIAaQBsAGQATwBkAGUAcgBFAGkAbgBlAFMAcAByAGEAYwBoAGEAdQBmAHoAZQBpAGMAaABuAHUAbgBnAEgAaQBuAHoAdQBnAGUAZgB1AGUAZwB0AFcAZQByAGQAZQBuAA=="), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text150() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
    
    Friend Shared ReadOnly Property Text151() As String
        Get
            Return CType(ResourceManager.GetString(TextHelpers.DecodeBase64Unicode(""), resourceCulture),String)
        End Get
    End Property
End Class
End Namespace
