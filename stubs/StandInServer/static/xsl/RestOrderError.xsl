<?xml version="1.0" encoding="utf-8"?>
<!-- Stand-in order slip: the slip for a printer type without its own layout. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:import href="EvteRenRestaurantOrder_forHTML.xsl" />
</xsl:stylesheet>
