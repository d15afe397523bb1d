Namespace allavex
''' <summary>
''' Field type codes as held in fields_typea. The acronym field is the type 100 map field (SVX
''' coordinates), which the column editing, renumbering and sorting all leave alone.
''' </summary>
Friend Enum mdf_types As Short
    mdf_ftype_acronym = 100
End Enum
End Namespace
