' STAND-IN for crystl32.ocx (see crystl32.vbproj): the file holds only its version.
