' Builds an exception whose message is whatever App.Resources.Strings2.GetMessage returns,
' formatted under the current culture with no arguments and handed to the base Exception
' constructor with an optional inner exception.
Imports System.Runtime.CompilerServices

Namespace App.Errors2
Partial Public Class FormattedException : Inherits Exception
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub New()
        ' Passes a null inner exception, so both constructors produce the same message.
        Me.New(CType(Nothing, Exception))
    End Sub

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Sub New(ByVal InnerException As Exception)
        ' The argument array is empty, so a placeholder such as {0} in the message makes
        ' String.Format throw FormatException; literal braces must be doubled.
        MyBase.New(CStr(FormatMessage(GetCurrentCulture(), GetMessageResource(), New Object() {})), InnerException)
    End Sub

    Friend Shared Function AlwaysTrue() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalse() As Boolean
        Return False
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetCurrentCulture() As Object
        Return System.Globalization.CultureInfo.CurrentCulture
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function GetMessageResource() As Object
        Return App.Resources.Strings2.GetMessage()
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Friend Shared Function FormatMessage(ByVal provider As Object, ByVal format As Object, ByVal args As Object) As Object
        ' A null format string makes String.Format throw ArgumentNullException.
        Return String.Format(CType(provider, IFormatProvider), CStr(format), CType(args, Object()))
    End Function

    Friend Shared Function AlwaysTrueAlt() As Boolean
        Return True
    End Function

    Friend Shared Function AlwaysFalseAlt() As Boolean
        Return False
    End Function
End Class
End Namespace
