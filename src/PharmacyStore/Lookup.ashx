<%@ WebHandler Language="VB" Class="PharmacyStore_Lookup" %>
