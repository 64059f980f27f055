<?xml version="1.0" encoding="utf-8"?>
<!--
  Turns the XML of a consultation note (EncounterNote.XML: an <encnote> root holding one element a
  section, such as <examrs> or <measurement> with the fragments the Exam*, Measurement, EncSymptom
  and EncICPCTerm classes write) into RTF (bold titles, \par line ends, \ { } escaped) for EncounterTextManager.
  Each section gives a title line and then one line a finding: the finding's name (its name
  attribute, else its tag), a colon, its text, and its other attributes as "attribute: value".
  Image names (dbimg) and annotation images are left out; a nested element gives a sub-title.
-->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="text" encoding="utf-8"/>
  <xsl:strip-space elements="*"/>
  <xsl:variable name="nl" select="'&#13;&#10;'"/>

  <xsl:template match="/">
    <xsl:apply-templates select="encnote/*"/>
  </xsl:template>

  <!-- a section -->
  <xsl:template match="encnote/*">
    <xsl:choose>
      <xsl:when test="*">
        <xsl:if test="*[not(self::dbimg or self::annotation)]">
          <xsl:text>\b </xsl:text><xsl:call-template name="title"/><xsl:text>\b0</xsl:text><xsl:text> \par </xsl:text>
          <xsl:apply-templates select="*" mode="line"/>
        </xsl:if>
      </xsl:when>
      <xsl:otherwise>
        <xsl:apply-templates select="." mode="line"/>
      </xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <xsl:template match="dbimg|annotation" mode="line"/>

  <!-- a group inside a section -->
  <xsl:template match="*[*]" mode="line">
    <xsl:text>\b </xsl:text><xsl:call-template name="title"/><xsl:text>\b0</xsl:text><xsl:text> \par </xsl:text>
    <xsl:apply-templates select="*" mode="line"/>
  </xsl:template>

  <!-- one finding -->
  <xsl:template match="*" mode="line">
    <xsl:variable name="attrs" select="@*[normalize-space(.)!=''][not(name()='code' or name()='name' or name()='type' or name()='problemcodetype' or name()='icpccode' or name()='termcode' or name()='problemcode' or name()='apptid' or name()='histtype' or name()='isrfe')]"/>
    <xsl:choose>
      <xsl:when test="@name"><xsl:call-template name="rtf"><xsl:with-param name="s" select="@name"/></xsl:call-template></xsl:when>
      <xsl:otherwise><xsl:value-of select="local-name()"/></xsl:otherwise>
    </xsl:choose>
    <xsl:if test="normalize-space(.)!='' or $attrs">
      <xsl:text>: </xsl:text>
    </xsl:if>
    <xsl:call-template name="rtf"><xsl:with-param name="s" select="normalize-space(.)"/></xsl:call-template>
    <xsl:for-each select="$attrs">
      <xsl:if test="position()&gt;1 or normalize-space(..)!=''">
        <xsl:text>, </xsl:text>
      </xsl:if>
      <xsl:value-of select="local-name()"/>
      <xsl:text>: </xsl:text>
      <xsl:call-template name="rtf"><xsl:with-param name="s" select="."/></xsl:call-template>
    </xsl:for-each>
    <xsl:text> \par </xsl:text>
  </xsl:template>

  <xsl:template name="title">
    <xsl:choose>
      <xsl:when test="local-name()='measurement'">Measurements</xsl:when>
      <xsl:when test="local-name()='examcvs'">Cardiovascular Examination</xsl:when>
      <xsl:when test="local-name()='examrs'">Respiratory Examination</xsl:when>
      <xsl:when test="local-name()='examcns'">CNS Examination</xsl:when>
      <xsl:when test="local-name()='examgit'">Gastrointestinal Examination</xsl:when>
      <xsl:when test="local-name()='examgus'">Genitourinary Examination</xsl:when>
      <xsl:when test="local-name()='examhps'">Haematological Examination</xsl:when>
      <xsl:when test="local-name()='examendocrine'">Endocrine Examination</xsl:when>
      <xsl:when test="local-name()='exament'">ENT Examination</xsl:when>
      <xsl:when test="local-name()='exameye'">Eye Examination</xsl:when>
      <xsl:when test="local-name()='examlocomotor'">Locomotor Examination</xsl:when>
      <xsl:when test="local-name()='examds'">Skin Examination</xsl:when>
      <xsl:otherwise><xsl:value-of select="local-name()"/></xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <!-- RTF escapes: backslash first, then the braces -->
  <xsl:template name="rtf">
    <xsl:param name="s"/>
    <xsl:variable name="a">
      <xsl:call-template name="replace">
        <xsl:with-param name="s" select="$s"/>
        <xsl:with-param name="from" select="'\'"/>
        <xsl:with-param name="to" select="'\\'"/>
      </xsl:call-template>
    </xsl:variable>
    <xsl:variable name="b">
      <xsl:call-template name="replace">
        <xsl:with-param name="s" select="string($a)"/>
        <xsl:with-param name="from" select="'{'"/>
        <xsl:with-param name="to" select="'\{'"/>
      </xsl:call-template>
    </xsl:variable>
    <xsl:call-template name="replace">
      <xsl:with-param name="s" select="string($b)"/>
      <xsl:with-param name="from" select="'}'"/>
      <xsl:with-param name="to" select="'\}'"/>
    </xsl:call-template>
  </xsl:template>

  <xsl:template name="replace">
    <xsl:param name="s"/>
    <xsl:param name="from"/>
    <xsl:param name="to"/>
    <xsl:choose>
      <xsl:when test="contains($s, $from)">
        <xsl:value-of select="substring-before($s, $from)"/>
        <xsl:value-of select="$to"/>
        <xsl:call-template name="replace">
          <xsl:with-param name="s" select="substring-after($s, $from)"/>
          <xsl:with-param name="from" select="$from"/>
          <xsl:with-param name="to" select="$to"/>
        </xsl:call-template>
      </xsl:when>
      <xsl:otherwise>
        <xsl:value-of select="$s"/>
      </xsl:otherwise>
    </xsl:choose>
  </xsl:template>
</xsl:stylesheet>
