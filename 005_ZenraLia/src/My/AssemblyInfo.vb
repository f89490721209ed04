' Title, product and version come from the project (assembly name ZenraLia, version 1.0.0.0).
<Assembly: System.Reflection.AssemblyDescription("Οικονομική διαχείριση, μητρώο μελών και προϋπολογισμός συλλόγων.")>
