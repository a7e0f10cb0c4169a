<%@ WebService Class="firma" %>
