Namespace QuizErrors
    ''' <summary>
    ''' Drückt einen fehler in der anwendungslogik aus, bei dem die Anwendung nicht fortfahren kann. Diese Exception ist die Basis für alle Anwendungslogik-Exceptions.
    ''' </summary>
    Public Class QuizException
        Inherits System.Exception

        ''' <summary>
        ''' Initialisiert eine neue Instanz der QuizException-Klasse.
        ''' </summary>
        Friend Sub New()
            MyBase.New(String.Format(Globalization.CultureInfo.CurrentCulture, ""))
        End Sub

        ''' <summary>
        ''' Initialisiert eine neue Instanz der QuizException-Klasse mit einem Verweis auf die innere Exception, die die Ursache dieser Exception ist.
        ''' </summary>
        ''' <param name="InnerException">Ein Verweis auf die innere Exception</param>
        Friend Sub New(ByVal InnerException As System.Exception)
            MyBase.New(String.Format(Globalization.CultureInfo.CurrentCulture, ""), InnerException)
        End Sub

        ''' <summary>
        ''' Initialisiert eine neue Instanz der QuizException-Klasse mit einer Fehlermeldung.
        ''' </summary>
        ''' <param name="Message">Eine Fehlermeldung, in der der Fehler beschrieben ist.</param>
        Friend Sub New(ByVal Message As String)
            MyBase.New(String.Format(Globalization.CultureInfo.CurrentCulture, Message))
        End Sub

        ''' <summary>
        ''' Initialisiert eine neue Instanz der QuizException-Klasse mit einer Fehlermeldung und einem Verweis auf die innere Exception, die die Ursache dieser Exception ist.
        ''' </summary>
        ''' <param name="Message">Eine Fehlermeldung, in der der Fehler beschrieben ist.</param>
        ''' <param name="InnerException">Ein Verweis auf die innere Exception.</param>
        Friend Sub New(ByVal Message As String, ByVal InnerException As System.Exception)
            MyBase.New(String.Format(Globalization.CultureInfo.CurrentCulture, Message), InnerException)
        End Sub

    End Class
End Namespace
