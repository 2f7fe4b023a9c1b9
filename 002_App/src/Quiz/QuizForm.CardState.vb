' Defines, inside the quiz form, a private enumeration naming three card states with consecutive
' integer values zero through two.
Namespace Quiz
    Partial Public Class QuizForm
        Inherits System.Windows.Forms.Form

#Region " Variablen "


#End Region

#Region " Eigenschaften "


#End Region

#Region " Vom Windows Form Designer generierter Code "

#End Region

        Private Enum CardState As Integer
            First = 0
            Second = 1
            Third = 2
        End Enum

    End Class
End Namespace
