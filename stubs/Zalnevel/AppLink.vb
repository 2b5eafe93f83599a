' Stand-in for the maker's helper library: the application links that log lines are filed under.
Public Enum AppLink
    ExportGifts = 1
End Enum
