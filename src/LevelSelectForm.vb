''' <summary>
''' A friend class with an empty body, declaring no members or handlers.
''' </summary>
Friend Class LevelSelectForm

End Class
