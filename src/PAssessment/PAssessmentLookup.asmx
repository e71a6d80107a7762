<%@ WebService Language="VB" Class="PAssessmentLookup" %>
