' Wraps log4net behind shared methods so any code can log at five levels, with or without an
' exception, without holding its own logger. Every public method first runs Configure, which loads
' log4net settings, and then forwards the message to one shared logger.
Imports log4net

Public Class LogError

    ''' <summary>
    ''' The logger is resolved once, named after this class, so every entry appears under LogError
    ''' rather than under the calling class.
    ''' </summary>
    Private Shared ReadOnly logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType)

    Private Shared Sub Configure()
        ' The parameterless call reads log4net settings from the application configuration file.
        ' Since every logging method calls it, configuration is applied again on each message.
        log4net.Config.DOMConfigurator.Configure()
    End Sub

    Public Shared Sub Info(ByVal message As Object)
        Configure()
        logger.Info(message)
    End Sub

    Public Shared Sub Info(ByVal message As Object, ByVal exception As Exception)
        Configure()
        logger.Info(message, exception)
    End Sub

    Public Shared Sub Debug(ByVal message As Object)
        Configure()
        logger.Debug(message)
    End Sub

    Public Shared Sub Debug(ByVal message As Object, ByVal exception As Exception)
        Configure()
        logger.Debug(message, exception)
    End Sub

    Public Shared Sub [Error](ByVal message As Object)
        Configure()
        logger.Error(message)
    End Sub

    Public Shared Sub [Error](ByVal message As Object, ByVal exception As Exception)
        Configure()
        logger.Error(message, exception)
    End Sub

    Public Shared Sub Warn(ByVal message As Object)
        Configure()
        logger.Warn(message)
    End Sub

    Public Shared Sub Warn(ByVal message As Object, ByVal exception As Exception)
        Configure()
        logger.Warn(message, exception)
    End Sub

    Public Shared Sub Fatal(ByVal message As Object)
        Configure()
        logger.Fatal(message)
    End Sub

    Public Shared Sub Fatal(ByVal message As Object, ByVal exception As Exception)
        Configure()
        logger.Fatal(message, exception)
    End Sub

End Class
