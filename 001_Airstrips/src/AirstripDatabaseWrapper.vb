''' <summary>
''' Every caller reaches AirstripsDatabase.Instance through this property.
''' </summary>
Module AirstripDatabaseWrapper

  Public ReadOnly Property AirstripsDB As Global.AirstripsDB.AirstripsDatabase
    Get
      Return Global.AirstripsDB.AirstripsDatabase.Instance
    End Get
  End Property

End Module
