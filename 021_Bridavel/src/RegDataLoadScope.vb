''' <summary>
''' Selects a load scope: robot data only, or all data.
''' </summary>
Friend Enum RegDataLoadScope
    Robot
    All
End Enum
