<?xml version="1.0" encoding="utf-8"?>
<!-- Style library of the contract archive, loaded by MasterControl from the working folder. It
     names the style set that the alarm box asks for (StyleSetName "AlarmBoks"). -->
<styleLibrary>
  <styleSets defaultStyleSet="Default">
    <styleSet name="Default" />
    <styleSet name="AlarmBoks" />
  </styleSets>
</styleLibrary>
