<?xml version="1.0" encoding="utf-8"?>
<!-- Stand-in order slip: turns the order DataSet XML (*/Order with OrderItem, OrderItemAddOn,
     MenuAddOnOption) into HTML. The other slip stylesheets import this one and set $title, $width. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" indent="yes" />
  <xsl:variable name="title">Online Order</xsl:variable>
  <xsl:variable name="width">7.5in</xsl:variable>

  <xsl:template match="/">
    <xsl:apply-templates select="*/Order[1]" />
  </xsl:template>

  <xsl:template match="Order">
    <html>
      <head>
        <title><xsl:value-of select="$title" /> #<xsl:value-of select="OrderNumber" /></title>
        <style>body { font-family: Arial, sans-serif; width: <xsl:value-of select="$width" />; } table { width: 100%; border-collapse: collapse; } td, th { padding: 2px 4px; text-align: left; } .r { text-align: right; } .addon { padding-left: 16px; font-size: 90%; }</style>
      </head>
      <body>
        <h2><xsl:value-of select="RestaurantName" /></h2>
        <div><xsl:value-of select="Addr1" />, <xsl:value-of select="City" />, <xsl:value-of select="State" /><xsl:text> </xsl:text><xsl:value-of select="ZIP" /> - <xsl:value-of select="RestTelephone" /></div>
        <h3><xsl:value-of select="$title" /> #<xsl:value-of select="OrderNumber" /></h3>
        <div>Order Id: <xsl:value-of select="OrderId" /> - placed <xsl:value-of select="CreatedOnDateforRest" /><xsl:text> </xsl:text><xsl:value-of select="CreatedOnTimeforRest" /></div>
        <div><xsl:value-of select="RestService" /> - due <xsl:value-of select="DueOnDateforRest" /><xsl:text> </xsl:text><xsl:value-of select="DueOnTimeforRest" /><xsl:if test="OrderTimeSelection = 0"> (ASAP)</xsl:if></div>
        <h4>Customer</h4>
        <div><xsl:value-of select="FName" /><xsl:text> </xsl:text><xsl:value-of select="LName" /> - <xsl:value-of select="Telephone" /> - <xsl:value-of select="eMail" /></div>
        <xsl:if test="normalize-space(DelveryAddr1) != ''">
          <div><xsl:value-of select="DelveryAddr1" /><xsl:text> </xsl:text><xsl:value-of select="DeliveryAddr2" />, <xsl:value-of select="DeliveryCity" />, <xsl:value-of select="DeliveryState" /><xsl:text> </xsl:text><xsl:value-of select="DeliveryZIP" /></div>
        </xsl:if>
        <table>
          <tr><th>Qty</th><th>Item</th><th class="r">Amount</th></tr>
          <xsl:for-each select="OrderItem">
            <tr>
              <td><xsl:value-of select="OrderQty" /></td>
              <td><xsl:value-of select="MenuItemName" /><xsl:if test="normalize-space(PortionName) != ''"> (<xsl:value-of select="PortionName" />)</xsl:if></td>
              <td class="r"><xsl:value-of select="format-number(Amt, '0.00')" /></td>
            </tr>
            <xsl:for-each select="OrderItemAddOn/MenuAddOnOption">
              <tr>
                <td></td>
                <td class="addon"><xsl:value-of select="AddOnName" />: <xsl:value-of select="AddOnOptionName" /></td>
                <td class="r"><xsl:if test="AddOnOptionAmt &gt; 0"><xsl:value-of select="format-number(AddOnOptionAmt, '0.00')" /></xsl:if></td>
              </tr>
            </xsl:for-each>
          </xsl:for-each>
          <tr><td></td><td class="r">Subtotal</td><td class="r"><xsl:value-of select="format-number(PreTaxAmt, '0.00')" /></td></tr>
          <tr><td></td><td class="r">Tax</td><td class="r"><xsl:value-of select="format-number(TaxAmt, '0.00')" /></td></tr>
          <xsl:if test="RestSrvcFee &gt; 0">
            <tr><td></td><td class="r">Service fee</td><td class="r"><xsl:value-of select="format-number(RestSrvcFee, '0.00')" /></td></tr>
          </xsl:if>
          <tr><td></td><td class="r"><b>Total</b></td><td class="r"><b><xsl:value-of select="format-number(TotalAmt, '0.00')" /></b></td></tr>
        </table>
        <div>Payment: <xsl:value-of select="PaymentDescription" /> (<xsl:value-of select="PaymentType" />)</div>
        <xsl:if test="normalize-space(SpecialInstructions) != ''">
          <div>Instructions: <xsl:value-of select="SpecialInstructions" /></div>
        </xsl:if>
        <h3>Confirmation Code: <xsl:value-of select="ConfirmationCode" /></h3>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>
