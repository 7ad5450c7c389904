''' <summary>
''' Short-backed codes that distinguish Societe (1) from Client (2); the value zero matches no named
''' member.
''' </summary>
Public Enum BlocCoordonneeTypeEnum As Short
    Societe = 1
Client = 2
End Enum
