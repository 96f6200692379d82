<?xml version="1.0" encoding="utf-8"?>
<!-- Stand-in order slip: the letter-size slip for the PDF copy. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:import href="EvteRenRestaurantOrder_forHTML.xsl" />
</xsl:stylesheet>
