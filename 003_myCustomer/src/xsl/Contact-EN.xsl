<?xml version="1.0" encoding="UTF-8"?>
<!-- Contact card: every field of the record (ContactNode.xml), one row each; groups get a header row. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" encoding="UTF-8" indent="yes"/>

  <xsl:template match="/">
    <html lang="en">
      <head>
        <meta charset="utf-8"/>
        <title>Contact card</title>
        <link rel="stylesheet" type="text/css" href="style.css"/>
      </head>
      <body>
        <h1>Contact card</h1>
        <xsl:if test="normalize-space(//Logo[1])">
          <img class="logo" src="{normalize-space(//Logo[1])}" alt=""/>
        </xsl:if>
        <table class="card">
          <xsl:apply-templates select="*/@*"/>
          <xsl:apply-templates select="*/*"/>
        </table>
      </body>
    </html>
  </xsl:template>

  <!-- A group of fields: its name, then its fields. -->
  <xsl:template match="*[*]">
    <tr><th colspan="2"><xsl:value-of select="local-name()"/><xsl:if test="@key"> - <xsl:value-of select="@key"/></xsl:if></th></tr>
    <xsl:apply-templates select="*"/>
  </xsl:template>

  <!-- A field with a value. -->
  <xsl:template match="*[not(*)][normalize-space()]">
    <tr><td class="label"><xsl:value-of select="local-name()"/></td><td class="value"><xsl:value-of select="."/></td></tr>
  </xsl:template>

  <xsl:template match="Web[not(*)][normalize-space()]" priority="1">
    <tr><td class="label"><xsl:value-of select="local-name()"/></td><td class="value"><a href="{normalize-space()}"><xsl:value-of select="."/></a></td></tr>
  </xsl:template>

  <xsl:template match="Email[not(*)][normalize-space()]" priority="1">
    <tr><td class="label"><xsl:value-of select="local-name()"/></td><td class="value"><a href="mailto:{normalize-space()}"><xsl:value-of select="."/></a></td></tr>
  </xsl:template>

  <xsl:template match="Notes" priority="1">
    <tr><td class="label"><xsl:value-of select="local-name()"/></td><td class="value notes"><xsl:value-of select="."/></td></tr>
  </xsl:template>

  <!-- A custom value: its label and its data. -->
  <xsl:template match="Custom" priority="1">
    <tr><td class="label"><xsl:value-of select="Label"/></td><td class="value"><xsl:value-of select="Data"/></td></tr>
  </xsl:template>

  <!-- Record dates. -->
  <xsl:template match="@created | @changed">
    <tr><td class="label"><xsl:value-of select="local-name()"/></td><td class="value"><xsl:value-of select="."/></td></tr>
  </xsl:template>

  <xsl:template match="@*"/>
  <xsl:template match="Logo | *[not(*)][not(normalize-space())]" priority="2"/>
</xsl:stylesheet>
