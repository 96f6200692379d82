<?xml version="1.0" encoding="utf-8"?>
<!-- Stand-in order slip: the slip on 80 mm receipt paper. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:import href="EvteRenRestaurantOrder_forHTML.xsl" />
  <xsl:variable name="width">72mm</xsl:variable>
</xsl:stylesheet>
