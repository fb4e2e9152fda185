<?xml version="1.0" encoding="utf-8"?>
<!-- Turns the metadata read by SQLExtractMetaData into the file the query form reads: a Table per
     table with its Columns, and a ChildTable per foreign-key column pair that points at it. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" indent="yes" />
  <xsl:key name="childKeys" match="ForeignKey" use="@ParentTable" />
  <xsl:template match="/Database">
    <Tables>
      <xsl:for-each select="Table">
        <Table Name="{@Name}">
          <xsl:copy-of select="Column" />
          <xsl:for-each select="key('childKeys', @Name)">
            <ChildTable Name="{@ChildTable}" ParentColumn="{@ParentColumn}" ChildColumn="{@ChildColumn}" />
          </xsl:for-each>
        </Table>
      </xsl:for-each>
    </Tables>
  </xsl:template>
</xsl:stylesheet>
