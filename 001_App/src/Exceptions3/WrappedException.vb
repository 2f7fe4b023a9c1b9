' Defines an exception that wraps another exception under a fixed message taken from the resource
' string pfb.
Namespace Exceptions3
Public Class WrappedException
   Inherits System.Exception

   '''=======================================================================
   ''' SUB NEW  [INTERNAL]
   '''=======================================================================
   Friend Sub New()
      ' Chains to the other constructor with Nothing, so InnerException stays empty.
      Me.New( _
         Nothing _
      )
   End Sub

   '''=======================================================================
   ''' SUB NEW  [INTERNAL]
   '''=======================================================================
   ''' <param name="InnerException">The error series holder ( source )</param>
   Friend Sub New( _
      ByVal InnerException As Exception _
   )
      ' The resource text goes through String.Format without arguments, so doubled braces in it
      ' come out single.
      MyBase.New( _
         String.Format( _
            Globalization.CultureInfo.CurrentCulture, _
            App.Resources.Strings2.pfb _
         ), _
         InnerException _
      )
   End Sub

End Class
End Namespace
