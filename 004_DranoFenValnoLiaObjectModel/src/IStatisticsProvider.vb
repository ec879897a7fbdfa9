''' <summary>
''' Ein Objekt, das Statistikinformationen über seine Bilder liefert und Änderungen meldet.
''' </summary>
Public Interface IStatisticsProvider

    Event StatisticsChanged As EventHandler

    Sub OnStatisticsChanged()

    ReadOnly Property Statistics() As ImageStatistics

End Interface
