Namespace allavex
''' <summary>
''' An empty module: it declares no fields, methods or types.
''' </summary>
Module reel_mod
End Module
End Namespace
