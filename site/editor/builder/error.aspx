<%@ Page %>
<!DOCTYPE html>
<html>
<head><title>Error</title></head>
<body>Your session has expired or you are not signed in.</body>
</html>
