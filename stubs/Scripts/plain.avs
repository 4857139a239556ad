# AviSynth script template: %SourceFile% becomes the quoted path of the source clip.
DirectShowSource(%SourceFile%)
