' Framework stand-in: the assembly that stands in for the maker's TELTANORSystem framework (not in the repo, can't be had).
<Assembly: System.Reflection.AssemblyTitle("TELTANORSystem stand-in")>
