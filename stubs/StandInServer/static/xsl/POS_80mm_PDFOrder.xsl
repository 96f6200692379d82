<?xml version="1.0" encoding="utf-8"?>
<!-- Stand-in order slip: the 80 mm slip for the PDF copy. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:import href="POS_80mm_HTMLOrder.xsl" />
</xsl:stylesheet>
